' Reads rows of the LotDestination table into typed ADO.NET containers, selecting the two columns
' fldLotID and DestfldKillDestinationID. Methods that return clsDsLotDestination open and close
' their own connection from Connection.PcsConnectionString. Methods that take an SqlConnection run
' on the caller's connection and return either a whole clsDtLotDestination or only its first
' clsDrLotDestination row. Filters come either as the two key values, bound as @fldLotID and
' @DestfldKillDestinationID, or as SqlParameter arrays whose names, minus the '@', become column
' names in an AND-joined WHERE clause; the Like variants switch string-valued filters to LIKE.
' Sort variants append caller text to ORDER BY only after ValidatedOrderBy has accepted it, and
' every failure except a thread abort is rethrown as an ApplicationException that keeps the
' original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbLotDestination

#Region "Public Get Functions"

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <param name="lngfldLotID">Long value used to select record.</param>
    ''' <param name="lngDestfldKillDestinationID">Long value used to select record.</param>
    ''' <returns>Returns a clsDsLotDestination containing a single row.</returns>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetDataSet(ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long) _
            As clsDsLotDestination

        ' One Try covers building the query, opening the connection and filling, so every failure
        ' in those steps leaves through the two Catch clauses below.
        Try
            ' Both key columns are bound as parameters, so the result holds only rows matching
            ' that exact pair; when none match, the new data set is still returned, just without
            ' matching rows, rather than Nothing.
            Const strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

            ' This overload creates, opens and disposes its own connection, so callers need none;
            ' the Using block releases it even when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' The server gets 30 seconds before SqlClient raises a timeout, which then
                    ' surfaces as the ApplicationException below.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so both keys are
                    ' sent as bigint values.
                    scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The function name is assigned before Fill so the filled object is the
                        ' return value; passing "LotDestination" to Fill puts the rows into the
                        ' table of that name instead of one named "Table".
                        GetDataSet = New clsDsLotDestination
                        sdaAdapter.Fill(GetDataSet, "LotDestination")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped like the errors handled next.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a failed Open, a timeout or an SQL error, becomes an
            ' ApplicationException naming the method and table, with the original kept as
            ' InnerException for callers that need the SqlException details.
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <param name="lngfldLotID">Long value used to select record.</param>
    ''' <param name="lngDestfldKillDestinationID">Long value used to select record.</param>
    ''' <returns>Returns a clsDsLotDestination containing a single row.</returns>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long) _
            As clsDsLotDestination

        Try
            ' A sort expression cannot be a bound parameter, so it is concatenated only after
            ' ValidatedOrderBy accepts it; for strOrderBy "fldLotID DESC" the query ends "...
            ' ORDER BY fldLotID DESC". A rejected or Nothing value throws inside this Try and is
            ' wrapped by the Catch below before any connection is opened.
            Dim strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID ORDER BY " + ValidatedOrderBy(strOrderBy)

            ' Connection handling, timeout and key binding match GetDataSet; only the ORDER BY
            ' differs.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows arrive in the requested order, so the LotDestination table of the
                        ' returned data set keeps that order.
                        GetDataSetSort = New clsDsLotDestination
                        sdaAdapter.Fill(GetDataSetSort, "LotDestination")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataSet: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <param name="lngfldLotID">Long value used to select record.</param>
    ''' <param name="lngDestfldKillDestinationID">Long value used to select record.</param>
    ''' <returns>Returns a clsDsLotDestination containing a single row.</returns>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetRecord(ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long) As clsDsLotDestination

        Try
            ' Same query, binding and result shape as GetDataSet with the same two keys; only the
            ' method name in the error message differs.
            Const strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The returned data set is never Nothing once Fill succeeds; an unknown
                        ' key pair gives it no rows.
                        GetRecord = New clsDsLotDestination
                        sdaAdapter.Fill(GetRecord, "LotDestination")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <returns>Returns a clsDsLotDestination containing a single row.</returns>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            ' The base query has no filter; the loop below adds one condition per parameter passed
            ' in.
            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            ' Each parameter becomes one equality test on the column its name points to: a
            ' parameter named "@fldLotID" with value 7 gives "[fldLotID] = @fldLotID", while 7
            ' itself stays bound and never enters the SQL text.
            For Each spParam In aspParams
                ' The name must start with '@' because it serves both as the bracketed column name
                ' and as the placeholder SqlClient binds; the ApplicationException thrown here is
                ' caught by the general Catch below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' characters from both ends of the name to get the column name
                ' placed in brackets.
                alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out and every row is returned; two
            ' parameters give "WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] =
            ' @DestfldKillDestinationID".
            If alsClauses.Count > 0 Then
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached here, so their names must
                    ' match the placeholders built above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsDsLotDestination
                        sdaAdapter.Fill(GetRecord, "LotDestination")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <returns>Returns a clsDsLotDestination containing a single row.</returns>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsLotDestination

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values whose runtime type is String get LIKE, so the caller supplies any
                ' wildcards: a value "12%" matches every value beginning with 12, while a Long or
                ' other non-string value keeps an exact equality test.
                If TypeOf spParam.Value Is String Then
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alsClauses.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every LIKE and every
                ' equality to be returned.
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Parameter values are bound unchanged; LIKE patterns are not escaped, so a
                    ' literal % or _ in a string value still acts as a wildcard.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsLotDestination
                        sdaAdapter.Fill(GetRecordLike, "LotDestination")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetRecord: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbLotDestination.clsDrLotDestination

        ' Stays Nothing unless a row is read, so callers must test the result for Nothing when the
        ' table is empty.
        Dim dr As clsDbLotDestination.clsDrLotDestination = Nothing

        Try
            ' No WHERE clause: every row is read and only the first is returned; without an ORDER
            ' BY, which row comes first is left to the server.
            Const strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

            ' This overload runs on the caller's connection and neither opens nor closes it;
            ' SqlDataAdapter.Fill opens a closed connection for the duration of the fill and
            ' closes it again, and leaves an already open one open.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Filling a typed clsDtLotDestination makes its rows clsDrLotDestination
                    ' instances, which is what lets the CType below succeed; the returned row
                    ' still refers to this table through its Table property.
                    Using dt As New clsDbLotDestination.clsDtLotDestination
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Any rows after the first are read from the server but then dropped.
                            dr = CType(dt.Rows(0), clsDbLotDestination.clsDrLotDestination)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbLotDestination.clsDrLotDestination

        Dim dr As clsDbLotDestination.clsDrLotDestination = Nothing

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            ' Builds the same equality-only WHERE clause as the ParamArray overload of GetRecord,
            ' then returns only the first matching row.
            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' As elsewhere, this exception is wrapped again by the general Catch of this
                    ' method.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alsClauses.Count > 0 Then
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters go onto a command that uses the caller's connection; no new
                ' connection is made.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDbLotDestination.clsDtLotDestination
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' When several rows match, which one is first is left to the server,
                            ' since no ORDER BY is added.
                            dr = CType(dt.Rows(0), clsDbLotDestination.clsDrLotDestination)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbLotDestination.clsDrLotDestination

        Dim dr As clsDbLotDestination.clsDrLotDestination = Nothing

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same LIKE rule as GetRecordLike: a String value such as "5%" becomes "[column]
                ' LIKE @name", and any other type stays an equality test.
                If TypeOf spParam.Value Is String Then
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alsClauses.Count > 0 Then
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDbLotDestination.clsDtLotDestination
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Returns the first row that passes all the LIKE and equality tests,
                            ' or Nothing when none does.
                            dr = CType(dt.Rows(0), clsDbLotDestination.clsDrLotDestination)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Selects a single record from the database.
    ''' </summary>
    ''' <param name="lngfldLotID">Long value used to select record.</param>
    ''' <param name="lngDestfldKillDestinationID">Long value used to select record.</param>
    ''' <remarks>Parameterized query.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long) As _
       clsDbLotDestination.clsDrLotDestination

        Dim dr As clsDbLotDestination.clsDrLotDestination = Nothing

        Try
            ' With both keys bound, at most the rows for that pair are read, and Nothing is
            ' returned when the pair is absent.
            Const strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDbLotDestination.clsDtLotDestination
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The caller must check for Nothing before using the row's fields.
                            dr = CType(dt.Rows(0), clsDbLotDestination.clsDrLotDestination)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try

        Return dr
    End Function

    ''' <summary>
    ''' Selects all records from database table, according to passed in parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used to connect to database.</param>
    ''' <returns>Returns a populated clsDtLotDestination object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbLotDestination.clsDtLotDestination

        Try
            ' Returns every row, unfiltered and unsorted; an empty table comes back as an empty
            ' clsDtLotDestination, not Nothing.
            Const strSqlSelect As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"

            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbLotDestination.clsDtLotDestination
                    ' No table name is passed because the target is a single typed DataTable
                    ' rather than a data set.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects all records from database table, according to passed in parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used to connect to database.</param>
    ''' <returns>Returns a populated clsDtLotDestination object.</returns>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbLotDestination.clsDtLotDestination

        Try
            ' Same validation path as GetDataSetSort: bad sort text throws inside the Try and is
            ' wrapped, before the command runs.
            Dim strSqlSelect As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDbLotDestination.clsDtLotDestination
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects all records from database table, according to passed in parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used to connect to database.</param>
    ''' <returns>Returns a populated clsDtLotDestination object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbLotDestination.clsDtLotDestination

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            ' The equality filter is built as in the ParamArray GetRecord; zero parameters return
            ' the whole table.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alsClauses.Count > 0 Then
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Only the caller's parameters are bound; all values reach the server as
                ' parameters, never as SQL text.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbLotDestination.clsDtLotDestination
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects all records from database table, according to passed in parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used to connect to database.</param>
    ''' <returns>Returns a populated clsDtLotDestination object.</returns>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbLotDestination.clsDtLotDestination

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each condition is an exact equality, even for string values, unlike
                ' GetDataTableLikeSort.
                alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alsClauses.Count > 0 Then
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause, as SQL requires; with no parameters it
            ' follows the FROM directly, e.g. "... FROM [LotDestination] ORDER BY fldLotID".
            strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDbLotDestination.clsDtLotDestination
                    ' The returned table keeps the server's sorted row order.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects all records from database table, according to passed in parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used to connect to database.</param>
    ''' <returns>Returns a populated clsDtLotDestination object.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbLotDestination.clsDtLotDestination

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gets LIKE and the caller adds wildcards, so a parameter
                ' "@fldLotID" with value "3%" gives "[fldLotID] LIKE @fldLotID"; any other value
                ' type stays an exact match.
                If TypeOf spParam.Value Is String Then
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alsClauses.Count > 0 Then
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDbLotDestination.clsDtLotDestination
                    ' An empty result is an empty table, never Nothing.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects all records from database table, according to passed in parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used to connect to database.</param>
    ''' <returns>Returns a populated clsDtLotDestination object.</returns>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbLotDestination.clsDtLotDestination

        Try
            Dim strSql As String
            Dim alsClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same LIKE-or-equality choice per parameter as GetDataTableLike.
                If TypeOf spParam.Value Is String Then
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alsClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alsClauses.Count > 0 Then
                strSql &= " WHERE " & Join(alsClauses.ToArray, " AND ")
            End If

            ' Sorting follows the filter, so "@fldLotID" with value 3 and strOrderBy
            ' "DestfldKillDestinationID DESC" give "... WHERE [fldLotID] = @fldLotID ORDER BY
            ' DestfldKillDestinationID DESC".
            strSql &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDbLotDestination.clsDtLotDestination
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects all records from database table, according to passed in parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlClient.SqlConnection object used to connect to database.</param>
    ''' <param name="lngfldLotID">Long value used to select record.</param>
    ''' <param name="lngDestfldKillDestinationID">Long value used to select record.</param>
    ''' <returns>Returns a populated clsDtLotDestination object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long) As _
            clsDbLotDestination.clsDtLotDestination

        Try
            ' Both keys are fixed equality tests, so the table holds only rows for that exact
            ' pair, or none.
            Const strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination] WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                scCommand.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbLotDestination.clsDtLotDestination
                    ' Unlike GetDataRow with the same keys, all matching rows are kept, not just
                    ' the first.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLotDestination.GetDataTable: Error retrieving data from table ""LotDestination"": " _
             & ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Accepts only a list of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function ValidatedOrderBy(ByVal strOrderBy As String) As String
        ' Each item must be a run of word characters, dots or square brackets, optionally followed
        ' by whitespace and ASC or DESC in any case, with items separated by commas and whitespace
        ' allowed only around commas and at the ends. So "[fldLotID] desc,
        ' DestfldKillDestinationID" passes, while "fldLotID; SELECT 1" fails on the semicolon and
        ' "fldLotID + 1" fails on the plus sign.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
                "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' An empty string fails the pattern too, because at least one name character is
            ' required; Nothing is rejected before the pattern is tried.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' The accepted text is returned unchanged, so callers' brackets, case and spacing reach
        ' the SQL exactly as given.
        Return strOrderBy
    End Function

End Class
