' Reads rows of the PalletLocation table into typed ADO.NET containers: a dataset
' (clsDsPalletLocation), a table (clsDtPalletLocation) or a single row (clsDrPalletLocation). Each
' method builds a SELECT of the same three columns. The filter is either a primary key value or
' caller-supplied SqlParameters whose names double as column names, and the Like variants compare
' string values with LIKE instead of =. The Sort variants append caller text after ORDER BY once
' CheckOrderBy has returned, and the adapter then fills a fresh container with a 30-second command
' timeout. The GetRecord methods run on a bare connection, the rest enlist in a caller-supplied
' SqlTransaction, and no method keeps state between calls.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Database functions for table [dbo].[PalletLocation]
''' </summary>
Partial Friend NotInheritable Class clsDbPalletLocation

    ''' <summary>
    ''' Retrieve records from the database by primary key.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="lngfldPalletLocationID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal lngfldPalletLocationID As Long) As clsDsPalletLocation

        ' The command is created without a transaction, so this overload cannot run on a
        ' connection that has a pending local transaction; SqlClient refuses such a command with
        ' an InvalidOperationException, which the general handler below wraps.
        Try
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]" _
                        + " WHERE [fldPalletLocationID] = @fldPalletLocationID")

            ' The ID is sent as a parameter, not concatenated, so the statement text is the same
            ' for every key value.
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Timeout is in seconds; a query that runs longer raises a SqlException that ends
                ' up wrapped in the ApplicationException below.
                scmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                scmdSelect.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' The dataset is assigned to the function name before Fill, so it becomes the
                    ' return value; if Fill throws, control leaves through the handler and the
                    ' caller gets no dataset.
                    GetRecord = New clsDsPalletLocation

                    ' Fill opens the connection itself when it is closed and closes it again
                    ' afterwards, but leaves an already open connection open. Rows go into the
                    ' dataset's table named "PalletLocation"; if the dataset had no table of that
                    ' name, Fill would add one. An unknown ID gives an empty table, not an error.
                    sdaAdapter.Fill(GetRecord, "PalletLocation")

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so the general handler below does not
            ' turn it into an ApplicationException.
            Throw

        Catch exc As Exception

            ' Every other failure, including timeouts, connection errors and the parameter-name
            ' check, becomes an ApplicationException whose message is prefixed with the method and
            ' table name and whose InnerException keeps the original, so callers need to catch
            ' only one type.
            Throw New ApplicationException("clsDbPalletLocation.GetRecord: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetRecord

    ''' <summary>
    ''' Retrieve records from the database by parameters.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Each parameter both filters and names its column: the parameter name without its '@'
        ' becomes the column name, so callers must name parameters after columns of
        ' PalletLocation.
        Try
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            For Each spParam In aspParams

                ' The check runs before any SQL is sent. Because it throws inside the Try, the
                ' caller receives it wrapped by the general handler.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name. Example: a parameter
                ' "@fldPalletLocationActive" with value True adds the condition
                ' "[fldPalletLocationActive] = @fldPalletLocationActive".
                lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)

            Next ' spParam

            ' With an empty ParamArray nothing is added, no WHERE is written and the query returns
            ' every row of the table.
            If (lstWhere.Count > 0) Then
                ' Conditions are joined with AND, so every parameter must match. Two parameters
                ' for ID and active flag give "WHERE [fldPalletLocationID] = @fldPalletLocationID
                ' AND [fldPalletLocationActive] = @fldPalletLocationActive".
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command as they are. A
                ' SqlParameter can sit in only one parameter collection, so callers should build
                ' new parameter objects for each call rather than pass ones already used.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetRecord = New clsDsPalletLocation

                    ' Matching rows fill the dataset's "PalletLocation" table; no match leaves it
                    ' empty.
                    sdaAdapter.Fill(GetRecord, "PalletLocation")

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Rethrown unchanged, as in the key overload.
            Throw

        Catch exc As Exception

            ' Wraps any other failure with the original as InnerException.
            Throw New ApplicationException("clsDbPalletLocation.GetRecord: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetRecord

    ''' <summary>
    ''' Retrieve records from the database by parameters.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter) As clsDsPalletLocation

        ' Builds its filter like the parameter overload of GetRecord, except that string-valued
        ' parameters are compared with LIKE.
        Try
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            For Each spParam In aspParams

                ' Rejects names without a leading '@' before any SQL runs; the error reaches the
                ' caller wrapped.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' The operator is chosen by the runtime type of Value, not by SqlDbType: a String
                ' gives LIKE, anything else, including Nothing and DBNull.Value, gives =.
                If TypeOf spParam.Value Is String Then
                    ' Wildcards come from the caller. Value "Rack%" on
                    ' "@fldPalletLocationDescription" matches every description starting with
                    ' "Rack", while "Rack" without a wildcard matches only that exact text.
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' Non-string values such as a Boolean active flag or a Long ID compare with =.
                    ' A DBNull value never matches here, since NULL = NULL is not true in SQL.
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If

            Next ' spParam

            ' No parameters means no WHERE, and all rows are returned.
            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)

                scmdSelect.CommandTimeout = 30
                ' Same rule as the other parameter overloads: each SqlParameter can be attached to
                ' only one command.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetRecordLike = New clsDsPalletLocation

                    ' Rows go into the dataset's "PalletLocation" table.
                    sdaAdapter.Fill(GetRecordLike, "PalletLocation")

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            ' Rethrown unchanged so it is not wrapped below.
            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetRecord: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetRecordLike

    ''' <summary>
    ''' Retrieve data row from database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDrPalletLocation

        ' Preset to Nothing so that an empty result returns Nothing instead of a row.
        GetDataRow = Nothing

        Try
            Dim strSQL As String = ("" _
                    + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                    + " FROM [PalletLocation]")
            ' The command enlists in stTransaction, which must belong to scConnection; Nothing is
            ' accepted when the connection has no pending transaction. Because a transaction needs
            ' an open connection, callers passing one have already opened scConnection.
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' The typed table is only a container for this call; at most its first row is
                    ' handed back.
                    Using dtPalletLocation As New clsDtPalletLocation

                        sdaAdapter.Fill(dtPalletLocation)

                        ' With no WHERE and no ORDER BY, the row returned is whichever the server
                        ' sends first, so the choice among several rows is not fixed. Rows(0) is
                        ' converted to clsDrPalletLocation on assignment.
                        If (dtPalletLocation.Rows.Count > 0) Then GetDataRow = dtPalletLocation.Rows(0)

                    End Using ' dtPalletLocation 

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            ' Wraps any failure with the original as InnerException.
            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataRow

    ''' <summary>
    ''' Retrieve data row by parameters from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletLocation

        ' Preset so that no matching row returns Nothing.
        GetDataRow = Nothing

        Try
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            ' Each parameter name, minus '@', becomes a column in an "= @name" condition, joined
            ' with AND.
            For Each spParam In aspParams

                ' Names without a leading '@' are rejected inside the Try and reach the caller
                ' wrapped.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)

            Next ' spParam

            If (lstWhere.Count > 0) Then
                ' With no parameters this overload behaves like the one without them and returns
                ' the first row of the whole table.
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' The parameters become owned by this command's collection and should not be
                ' passed to another call.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    Using dtPalletLocation As New clsDtPalletLocation

                        sdaAdapter.Fill(dtPalletLocation)

                        ' Only the first match is returned; any further matching rows are read and
                        ' dropped. Without ORDER BY, which match comes first is up to the server.
                        If (dtPalletLocation.Rows.Count > 0) Then GetDataRow = dtPalletLocation.Rows(0)

                    End Using ' dtPalletLocation 

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataRow

    ''' <summary>
    ''' Retrieve data row by parameters from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletLocation

        ' Preset so that no match returns Nothing.
        GetDataRowLike = Nothing

        Try
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            ' Filter building matches GetDataTableLike: LIKE for String values, = for all others.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' A String value gives LIKE. A value with no wildcard acts as exact text, and "%"
                ' alone matches any non-null value of that column.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' Non-string values, Nothing and DBNull.Value compare with =.
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If

            Next ' spParam

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' As with the other parameter overloads, each SqlParameter can belong to only one
                ' command.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    Using dtPalletLocation As New clsDtPalletLocation

                        sdaAdapter.Fill(dtPalletLocation)

                        ' A broad pattern may match many rows, but only the first one the server
                        ' returns is kept.
                        If (dtPalletLocation.Rows.Count > 0) Then GetDataRowLike = dtPalletLocation.Rows(0)

                    End Using ' dtPalletLocation 

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataRowLike

    ''' <summary>
    ''' Retrieve data row from the database by primary key.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldPalletLocationID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal lngfldPalletLocationID As Long) As clsDrPalletLocation

        ' Preset so that an unknown ID returns Nothing.
        GetDataRow = Nothing

        Try
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]" _
                        + " WHERE [fldPalletLocationID] = @fldPalletLocationID")

            ' Runs inside stTransaction, so it sees rows that transaction has written but not yet
            ' committed.
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' The key is passed as a bigint parameter inferred from the Long.
                scmdSelect.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    Using dtPalletLocation As New clsDtPalletLocation

                        sdaAdapter.Fill(dtPalletLocation)

                        ' An unknown ID leaves the table empty and Nothing is returned; if several
                        ' rows shared the ID, only the first would be kept.
                        If (dtPalletLocation.Rows.Count > 0) Then GetDataRow = dtPalletLocation.Rows(0)

                    End Using ' dtPalletLocation 

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataRow: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataRow

    ''' <summary>
    ''' Retrieve data table from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDtPalletLocation
        ' Returns the whole table read inside the caller's transaction; with no filter, every row
        ' is loaded into memory.
        Try
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' 30 seconds; a full-table read that exceeds it is wrapped as an
                ' ApplicationException.
                scmdSelect.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    ' Created before Fill and returned whole, so the caller owns the table and its
                    ' disposal, unlike the GetDataRow methods, which dispose theirs.
                    GetDataTable = New clsDtPalletLocation

                    ' Fill loads the rows directly into the typed table, matching the three
                    ' selected column names to its columns.
                    sdaAdapter.Fill(GetDataTable)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTable

    ''' <summary>
    ''' Retrieve data table from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDtPalletLocation
        Try
            ' strOrderBy is placed verbatim after ORDER BY, not as a parameter, and goes to
            ' CheckOrderBy before any SQL is built; anything that call throws reaches the caller
            ' wrapped below. Note that the order text comes first in this method's parameter list.
            CheckOrderBy(strOrderBy)

            ' Once CheckOrderBy returns, strOrderBy "[fldPalletLocationDescription]" makes the
            ' statement end with "FROM [PalletLocation] ORDER BY [fldPalletLocationDescription]".
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]" _
                        + " ORDER BY " + strOrderBy)
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableSort = New clsDtPalletLocation

                    ' Rows keep the server's sort order in the returned table.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            ' Wraps any failure, including one from CheckOrderBy, with the original as
            ' InnerException.
            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTableSort

    ''' <summary>
    ''' Retrieve data table from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation

        ' Same WHERE building as the parameter overload of GetDataRow, but every matching row is
        ' returned instead of the first.
        Try
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            For Each spParam In aspParams

                ' Names without a leading '@' are rejected before anything is sent to the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)

            Next ' spParam

            If (lstWhere.Count > 0) Then
                ' No parameters means no WHERE, giving the same result as the two-argument
                ' GetDataTable.
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' The parameter objects are attached to this command and should not be reused in
                ' another call.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTable = New clsDtPalletLocation

                    ' An empty result is an empty table, not Nothing.
                    sdaAdapter.Fill(GetDataTable)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTable

    ''' <summary>
    ''' Retrieve data table from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation

        Try
            ' The order text is checked first, so a rejected clause fails before the parameters
            ' are read or attached.
            CheckOrderBy(strOrderBy)

            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Example: "@fldPalletLocationActive" adds "[fldPalletLocationActive] =
                ' @fldPalletLocationActive".
                lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)

            Next ' spParam

            If (lstWhere.Count > 0) Then
                ' Conditions are joined with AND; none means no WHERE.
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must follow WHERE in T-SQL, so it is appended only after the conditions.
            strSQL += " ORDER BY " + strOrderBy

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' Each SqlParameter can be attached to only one command.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableSort = New clsDtPalletLocation

                    sdaAdapter.Fill(GetDataTableSort)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTableSort

    ''' <summary>
    ''' Retrieve data table from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation

        ' Returns every row matching all conditions, with LIKE for string values and = for the
        ' rest.
        Try
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' The operator depends on the runtime type of Value; a SqlParameter holding a
                ' String gets LIKE even if its SqlDbType is not a text type.
                If TypeOf spParam.Value Is String Then
                    ' Example: "@fldPalletLocationDescription" = "%Bay%" adds
                    ' "[fldPalletLocationDescription] LIKE @fldPalletLocationDescription" and
                    ' matches any description containing "Bay".
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' Non-string values use =, and a DBNull value matches no row.
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If

            Next ' spParam

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' Parameters are attached as they are and must not already belong to another
                ' command.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableLike = New clsDtPalletLocation

                    ' No match yields an empty table.
                    sdaAdapter.Fill(GetDataTableLike)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTableLike

    ''' <summary>
    ''' Retrieve data table from the database.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation

        Try
            ' Checked before the WHERE is built; a rejected clause stops the call with a wrapped
            ' exception.
            CheckOrderBy(strOrderBy)

            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' String values get LIKE, all others get =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    lstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If

            Next ' spParam

            If (lstWhere.Count > 0) Then
                strSQL += " WHERE " + Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY goes after the WHERE built above. Example: one String parameter plus
            ' strOrderBy "[fldPalletLocationID]" gives "... WHERE [fldPalletLocationDescription]
            ' LIKE @fldPalletLocationDescription ORDER BY [fldPalletLocationID]".
            strSQL += " ORDER BY " + strOrderBy

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' Each SqlParameter can be attached to only one command.
                scmdSelect.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableLikeSort = New clsDtPalletLocation

                    sdaAdapter.Fill(GetDataTableLikeSort)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTableLikeSort

    ''' <summary>
    ''' Retrieve data table from database by primary key.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldPalletLocationID"></param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                              ByVal lngfldPalletLocationID As Long) As clsDtPalletLocation

        ' Returns every row with the given ID as a table inside the caller's transaction; an
        ' unknown ID gives an empty table.
        Try
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]" _
                        + " WHERE [fldPalletLocationID] = @fldPalletLocationID")

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' The key is sent as a bigint parameter inferred from the Long.
                scmdSelect.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTable = New clsDtPalletLocation

                    ' The caller receives and owns the filled table.
                    sdaAdapter.Fill(GetDataTable)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTable

    ''' <summary>
    ''' Retrieve data table from database by primary key.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="lngfldPalletLocationID"></param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                              ByVal lngfldPalletLocationID As Long) As clsDtPalletLocation

        Try
            ' The order text is checked before the statement is built; a failure there is wrapped
            ' like any other.
            CheckOrderBy(strOrderBy)

            ' ORDER BY changes the result only when more than one row carries the given ID.
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]" _
                        + " WHERE [fldPalletLocationID] = @fldPalletLocationID" _
                        + " ORDER BY " + strOrderBy)

            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30
                ' The key is sent as a parameter, but strOrderBy is embedded as text.
                scmdSelect.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataTableSort = New clsDtPalletLocation

                    sdaAdapter.Fill(GetDataTableSort)

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.GetDataTable: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataTableSort

    ''' <summary>
    ''' Retrieve all records from table [PalletLocation] as DataSet.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDsPalletLocation

        ' Reads every row inside the caller's transaction into a new typed dataset. It differs
        ' from the parameter overload of GetRecord called with no parameters only in taking a
        ' transaction.
        Try
            Dim strSQL As String = ("" _
                        + "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]" _
                        + " FROM [PalletLocation]")
            ' stTransaction must belong to scConnection; Nothing is accepted when no transaction
            ' is pending.
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scmdSelect.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)

                    GetDataSet = New clsDsPalletLocation

                    ' Rows go into the dataset's "PalletLocation" table, the same table the
                    ' GetRecord methods fill.
                    sdaAdapter.Fill(GetDataSet, "PalletLocation")

                End Using ' sdaAdapter

            End Using ' scmdSelect

        Catch exThreadAbort As Threading.ThreadAbortException

            Throw

        Catch exc As Exception

            ' Wraps any failure with the original kept as InnerException.
            Throw New ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " + exc.Message, exc)

        End Try

    End Function ' GetDataSet

End Class ' clsDbPalletLocation
