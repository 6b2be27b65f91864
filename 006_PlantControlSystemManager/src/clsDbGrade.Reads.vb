' Reads rows of the SQL Server table Grade into the typed containers clsDrGrade, clsDtGrade and
' clsDsGrade. Every method follows the same path. It builds a SELECT over the same ten columns,
' optionally adds a WHERE clause built from SqlParameter names and an ORDER BY from OrderByTerm,
' opens a fresh connection from Connection.PcsConnectionString, and has a SqlDataAdapter fill a
' new row, table or dataset. The parameter-array variants turn each parameter name, such as
' @fldSexCode, into a column test and join the tests with AND; the Like variants use LIKE for
' String values and = otherwise. No connection or command outlives a call, so the methods share no
' state and can be called in any order, and any failure other than a thread abort reaches the
' caller as an ApplicationException that wraps the original error.
Partial Friend NotInheritable Class clsDbGrade

#Region " GetDataRowLike Functions "

    ''' <summary>Retrieves a filled <see cref="clsDrGrade">clsDrGrade</see> object (singular)</summary>
    ''' <param name="aspParams">One or more SqlParameters.</param>
    ''' <returns>Filled <see cref="clsDrGrade">clsDrGrade</see> object, if found; otherwise, Nothing.</returns>
    ''' <remarks>This function is equivalent to a "SELECT row WHERE (field1 LIKE value1 AND field2 LIKE value2 [...])" SQL statement.</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGrade
        ' Stays Nothing when no row matches, so callers can tell "not found" apart from a failure,
        ' which always throws instead.
        Dim drReturn As clsDrGrade = Nothing

        ' The '@' check below also runs inside this Try, so a badly named parameter reaches the
        ' caller as the wrapping ApplicationException from the catch, with the loop's exception as
        ' its InnerException.
        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            ' The column list is fixed, so the filled table always has these ten columns, whatever
            ' filters are appended below.
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            ' Each parameter contributes one test, and its name serves as both column and
            ' placeholder. A name that is not a column of Grade is only rejected when SQL Server
            ' runs the statement, and the resulting SqlException arrives wrapped.
            For Each asp In aspParams
                ' The name must carry the '@' that SqlClient uses for named placeholders, because
                ' the same text is written into the WHERE clause as the placeholder; the column
                ' name is derived by stripping it.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String such as "B%" produces a LIKE test where % and _ act as
                ' wildcards, while a Boolean, a number or DBNull.Value produces an equality test.
                If TypeOf asp.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@fldGradeCode" gives
                    ' "[fldGradeCode] LIKE @fldGradeCode". A String value with no wildcard
                    ' characters still acts as a plain match.
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    ' With DBNull.Value this test reads "= @name", which matches no row under SQL
                    ' Server's default ANSI_NULLS setting, so NULL columns cannot be selected
                    ' through this path.
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            ' With an empty parameter array the statement has no WHERE clause, and the method
            ' returns the first row read from the whole table.
            If aspWhereParams.Count > 0 Then
                ' Example: @fldGradeCode = "A%" and @fldGradeActive = True produce " WHERE
                ' [fldGradeCode] LIKE @fldGradeCode AND [fldGradeActive] = @fldGradeActive".
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            ' Each call opens its own connection. The nested Using blocks dispose the connection,
            ' command and adapter even when Open or Fill throws.
            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    ' The value is in seconds. A query running longer raises a SqlException, which
                    ' the general catch below wraps.
                    cmdCurrent.CommandTimeout = 30
                    ' The caller's parameter objects are attached as given, so their values, types
                    ' and sizes decide what SQL Server receives. Their names must match the
                    ' placeholders written into strSQL above, which holds because both come from
                    ' the same ParameterName.
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        Using dtReturn As New clsDtGrade
                            ' Fill matches result columns to the typed table's columns by name,
                            ' which is why the SELECT lists each column explicitly rather than
                            ' using *.
                            daCurrent.Fill(dtReturn)
                            ' With LIKE patterns several rows can match. Only the first row read
                            ' is kept, and without an ORDER BY, SQL does not define which row
                            ' comes first.
                            If dtReturn.Rows.Count > 0 Then
                                drReturn = dtReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort keeps its own type instead of being
            ' wrapped like the ordinary errors handled below.
            Throw
        Catch ex As Exception
            ' The original exception becomes the InnerException, and its message is appended to
            ' the new one, so an unknown column or a timeout is still visible in the text.
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

#End Region

#Region " GetDataRow Functions "

    ''' <summary>Retrieves a filled <see cref="clsDrGrade">clsDrGrade</see> object</summary>
    ''' <param name="strfldGradeCode">Value to be matched with [fldGradeCode]</param>
    ''' <returns>Filled <see cref="clsDrGrade">clsDrGrade</see> object, if found; otherwise, Nothing.</returns>
    ''' <remarks>This function is equivalent to a "SELECT row WHERE [fldGradeCode] = @fldGradeCode" SQL statement.</remarks>
    Friend Shared Function GetDataRow(ByVal strfldGradeCode As String) As clsDrGrade
        ' Remains Nothing when no row carries this code.
        Dim drReturn As clsDrGrade = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] WHERE [fldGradeCode] = @fldGradeCode"

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    ' AddWithValue infers an nvarchar parameter from the String. If
                    ' strfldGradeCode is Nothing, SqlClient treats the parameter as not supplied
                    ' and the query fails, reaching the caller as the ApplicationException below.
                    cmdCurrent.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        Using dtReturn As New clsDtGrade
                            daCurrent.Fill(dtReturn)
                            If dtReturn.Rows.Count > 0 Then
                                ' Any further rows with the same code are ignored; only the first
                                ' row read is returned.
                                drReturn = dtReturn.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

#End Region

#Region " GetDataTable Functions "

    ''' <summary>Retrieves a filled datatable using a hard-coded SQL SELECT command. (No WHERE filters)</summary>
    ''' <returns><see cref="clsDtGrade">clsDtGrade</see> object populated from table "Grade".</returns>
    ''' <remarks>This function is equivalent to the SQL statement "SELECT * FROM Grade".</remarks>
    Friend Shared Function GetDataTable() As clsDtGrade
        ' Assigned only inside the Using block. Any failure before that point throws, so the
        ' Return is reached only after a successful Fill.
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dtReturn = New clsDtGrade
                        ' With no WHERE clause every row of Grade is loaded. An empty Grade table
                        ' yields an empty clsDtGrade, not Nothing.
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>Retrieves a filled table using a hard-coded SQL SELECT command. (No WHERE fitlers)</summary>
    ''' <param name="strOrderBy">SQL Order By clause</param>
    ''' <returns><see cref="clsDtGrade">clsDtGrade</see> object populated from table "Grade".</returns>
    ''' <remarks>This function is equivalent to the SQL statement "SELECT * FROM Grade ORDER BY [strOrderBy]".</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtGrade
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            ' strOrderBy is appended verbatim after ORDER BY and must be a complete sort list, for
            ' example "[fldGradeDescription], [fldGradeCode]". An empty value leaves the rows
            ' unsorted.
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dtReturn = New clsDtGrade
                        ' Fill adds the rows in the order the reader delivers them, so the table
                        ' keeps the ORDER BY sequence.
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>Retrieves a filled <see cref="clsDtGrade">clsDtGrade</see> datatable using the specified SqlParameters as WHERE filters.</summary>
    ''' <param name="aspParams">One or more SqlParameters.</param>
    ''' <returns>Filled <see cref="clsDtGrade">clsDtGrade</see> datatable, if found; otherwise, an empty table.</returns>
    ''' <remarks>This function is equivalent to a "SELECT * FROM Grade WHERE field1 = value1 AND field2 = value2 [...]" SQL statement.</remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGrade
        ' Stays unassigned until the Fill below, so a failure anywhere earlier ends the call with
        ' an exception rather than with Nothing.
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            ' Every parameter becomes an equality test whatever its type, so % or _ inside a
            ' String value is compared literally; GetDataTableLike is the pattern-matching
            ' counterpart.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Example: @fldSpecieCode and @fldSexCode become "[fldSpecieCode] =
                ' @fldSpecieCode" and "[fldSexCode] = @fldSexCode", which are joined with AND
                ' below.
                aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            ' An empty parameter array leaves out the WHERE clause, making the call equivalent to
            ' GetDataTable() with no arguments.
            If aspWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    ' The placeholders written above are resolved from these objects when the
                    ' adapter runs the command.
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        ' A new table is created on each call, so rows from earlier calls are
                        ' never mixed into the result.
                        dtReturn = New clsDtGrade
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        ' An empty table, not Nothing, is returned when no row passes every filter.
        Return dtReturn
    End Function

    ''' <summary>Retrieves a filled <see cref="clsDtGrade">clsDtGrade</see> datatable using the specified SqlParameters as WHERE filters.</summary>
    ''' <param name="strOrderBy">SQL Order By clause</param>
    ''' <param name="aspParams">One or more SqlParameters.</param>
    ''' <returns>Filled <see cref="clsDtGrade">clsDtGrade</see> datatable, if found; otherwise, an empty table.</returns>
    ''' <remarks>This function is equivalent to a "SELECT * FROM Grade WHERE field1 = value1 AND field2 = value2 [...] ORDER BY [strOrderBy]" SQL statement.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGrade
        ' Filters and sort are independent: an empty parameter array still sorts the whole table,
        ' and each filter is an equality test as in GetDataTable(aspParams).
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            If aspWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            ' This must come after the WHERE clause, because SQL requires ORDER BY last.
            ' strOrderBy is appended verbatim, so it must be a complete sort list such as
            ' "[fldGradeCode] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    ' Only the WHERE values travel as parameters; the sort text returned by
                    ' OrderByTerm is already part of strSQL.
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dtReturn = New clsDtGrade
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Builds the same LIKE/= filters as GetDataRowLike but keeps every matching row in a new
    ''' clsDtGrade, which is empty when nothing matches and holds the whole table when no parameters
    ''' are given.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGrade
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Example: @fldGradeDescription = "%Steer%" matches any description containing
                ' that text, whereas an Integer 200 passed as @fldMinWeight only matches exactly
                ' 200.
                If TypeOf asp.Value Is String Then
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            If aspWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dtReturn = New clsDtGrade
                        ' Fill appends all matching rows; no row limit is applied.
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Combines GetDataTableLike's filters with a sort, so the statement has up to three parts: the
    ''' SELECT, an optional WHERE and the ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGrade
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Only the .NET type of Value counts. A grade code passed as a String therefore
                ' always uses LIKE, even when it holds no wildcard.
                If TypeOf asp.Value Is String Then
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            If aspWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            ' Appended after the joined filters, so the statement reads "SELECT ... WHERE ...
            ' ORDER BY ..." or, with an empty parameter array, "SELECT ... ORDER BY ...".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dtReturn = New clsDtGrade
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>Retrieves a filled <see cref="clsDtGrade">clsDtGrade</see> datatable using hard-coded filters.</summary>
    ''' <param name="strfldGradeCode">Filter criterion for [fldGradeCode]</param>
    ''' <returns>Filled <see cref="clsDtGrade">clsDtGrade</see> datatable, if found; otherwise, an empty table.</returns>
    ''' <remarks>This function is equivalent to a "SELECT * FROM Grade WHERE [fldGradeCode] = @fldGradeCode" SQL statement.</remarks>
    Friend Shared Function GetDataTable(ByVal strfldGradeCode As String) As clsDtGrade
        ' A String argument binds to this overload rather than the ParamArray one, because a
        ' String is not a SqlParameter; the code is therefore always an equality filter.
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] WHERE [fldGradeCode] = @fldGradeCode"

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    ' As in GetDataRow, passing Nothing as the code makes the parameter count as
                    ' missing, so the query fails and the failure is wrapped below.
                    cmdCurrent.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dtReturn = New clsDtGrade
                        ' Unlike GetDataRow, every row with this code is kept rather than only the
                        ' first.
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>Retrieves a filled <see cref="clsDtGrade">clsDtGrade</see> datatable using hard-coded filters.</summary>
    ''' <param name="strOrderBy">SQL Order By Clause</param>
    ''' <param name="strfldGradeCode">Filter criterion for [fldGradeCode]</param>
    ''' <returns>Filled <see cref="clsDtGrade">clsDtGrade</see> datatable, if found; otherwise, an empty table.</returns>
    ''' <remarks>This function is equivalent to a "SELECT * FROM Grade WHERE [fldGradeCode] = @fldGradeCode ORDER BY [strOrderBy]" SQL statement.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal strfldGradeCode As String) As clsDtGrade
        Dim dtReturn As clsDtGrade

        Try
            Dim strSQL As String
            ' The grade code is the only value sent as a parameter; the sort text returned by
            ' OrderByTerm becomes part of the statement itself.
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] WHERE [fldGradeCode] = @fldGradeCode ORDER BY " & OrderByTerm(strOrderBy)

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    cmdCurrent.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dtReturn = New clsDtGrade
                        daCurrent.Fill(dtReturn)
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

#End Region

#Region " GetDataSet Functions "

    ''' <summary>Retrieves a filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset, using a hard-coded SQL SELECT statement. (No WHERE fitlers)</summary>
    ''' <returns>Filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset.</returns>
    ''' <remarks>This function is equivalent to the SQL statement "SELECT * FROM Grade".</remarks>
    Friend Shared Function GetDataSet() As clsDsGrade
        ' Runs the same unfiltered query as GetDataTable() but returns the rows inside a new typed
        ' dataset instead of a standalone table.
        Dim dsReturn As clsDsGrade

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dsReturn = New clsDsGrade
                        ' The name "Grade" tells Fill which table of the dataset receives the
                        ' rows; without it, Fill would use its default source table name "Table".
                        daCurrent.Fill(dsReturn, "Grade")
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>Retrieves a filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset, using a hard-coded SQL SELECT statement. (No WHERE filters)</summary>
    ''' <param name="strOrderBy">SQL Order By clause</param>
    ''' <returns>Filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset.</returns>
    ''' <remarks>This function is equivalent to the SQL statment "SELECT * FROM Grade ORDER BY [strOrderBy]".</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsGrade
        ' A fresh clsDsGrade holding every row of Grade in the order set by
        ' OrderByTerm(strOrderBy).
        Dim dsReturn As clsDsGrade

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dsReturn = New clsDsGrade
                        ' Rows go into the dataset's "Grade" table in the order the sorted query
                        ' returns them.
                        daCurrent.Fill(dsReturn, "Grade")
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>Retrieves a filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset, applying the specified WHERE clause filtering on SqlParameters passed.</summary>
    ''' <param name="aspParams">One or more SqlParameters.</param>
    ''' <returns>Filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset.</returns>
    ''' <remarks>This function is equivalent to a "SELECT * FROM Grade WHERE field1 = value1 AND field2 = value2 [...]" SQL statement.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGrade
        ' Uses equality-only filters, exactly as GetDataTable(aspParams) does, with the result
        ' delivered in a typed dataset.
        Dim dsReturn As clsDsGrade

        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Even String values use =, so wildcard characters are matched literally here;
                ' GetDataSetLike is the LIKE variant.
                aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            If aspWhereParams.Count > 0 Then
                ' An empty parameter array drops the WHERE clause, and the whole table is loaded
                ' into the dataset.
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dsReturn = New clsDsGrade
                        ' The dataset is created just before Fill, so any failure earlier ends the
                        ' call by throwing instead of returning a partial dataset.
                        daCurrent.Fill(dsReturn, "Grade")
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>Retrieves a filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset, applying the specified WHERE clause filtering on SqlParameters passed.</summary>
    ''' <param name="strOrderBy">SQL Order By clause</param>
    ''' <param name="aspParams">One or more SqlParameters.</param>
    ''' <returns>Filled <see cref="clsDsGrade">clsDsGrade</see> typed dataset.</returns>
    ''' <remarks>This function is equivalent to a "SELECT * FROM Grade WHERE field1 = value1 AND field2 = value2 [...] ORDER BY [strOrderBy]" SQL statement.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGrade
        ' Applies the same filters and sort as GetDataTableSort(strOrderBy, aspParams); only the
        ' returned container differs.
        Dim dsReturn As clsDsGrade

        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
            Next

            If aspWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    ' The parameters fill the WHERE placeholders, while the ORDER BY text appended
                    ' above is not parameterized.
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dsReturn = New clsDsGrade
                        daCurrent.Fill(dsReturn, "Grade")
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' The dataset counterpart of GetDataTableLike: String values give LIKE tests, other values
    ''' give equality tests, and every matching row is kept.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGrade
        Dim dsReturn As clsDsGrade

        Try
            Dim strSQL As String
            Dim aspWhereParams As New List(Of String)
            Dim asp As SqlClient.SqlParameter

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"

            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Example: a String "1%" passed as @fldGradeCode matches every code starting with
                ' 1, while a Boolean passed as @fldGradeActive is compared with =.
                If TypeOf asp.Value Is String Then
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] LIKE " & asp.ParameterName)
                Else
                    aspWhereParams.Add("[" & asp.ParameterName.Trim("@"c) & "] = " & asp.ParameterName)
                End If
            Next

            If aspWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aspWhereParams.ToArray, " AND ")
            End If

            Using cnCurrent As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnCurrent.Open()
                Using cmdCurrent As New SqlClient.SqlCommand(strSQL, cnCurrent)
                    cmdCurrent.CommandTimeout = 30
                    cmdCurrent.Parameters.AddRange(aspParams)
                    Using daCurrent As New SqlClient.SqlDataAdapter(cmdCurrent)
                        dsReturn = New clsDsGrade
                        ' A new clsDsGrade is returned on each call, and the rows are never merged
                        ' into an existing dataset.
                        daCurrent.Fill(dsReturn, "Grade")
                    End Using
                End Using
                cnCurrent.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

#End Region

End Class
