' Reads rows of the SpecieFastGrade table into the class's typed row, table and data set types,
' each method using its own SQL connection that is opened and disposed within the call. Every
' method builds one SELECT of the same three columns, adds an optional WHERE and an optional ORDER
' BY, runs it through a SqlDataAdapter and returns the filled result. The ParamArray overloads
' turn each parameter's name into a column filter, while the Short overloads filter on
' fldSpecieCode and fldSpeciesFastGradeID together. Sort variants pass the caller's text through
' CheckOrderBy before appending it. All failures except a thread abort come back as an
' ApplicationException that wraps the original error.
Partial Friend NotInheritable Class clsDbSpecieFastGrade

#Region " Select Methods "

#Region " GetCurrentRecord Method "

    ''' <returns>Returns a clsDrSpecieFastGrade object but returns Nothing if a matching record does not exist.</returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbSpecieFastGrade.clsDrSpecieFastGrade
        ' Starts as Nothing and is only replaced when the query returns a row, so a search that
        ' matches nothing returns Nothing instead of throwing; callers must test the result before
        ' using it.
        Dim drSpecieFastGrade As clsDbSpecieFastGrade.clsDrSpecieFastGrade = Nothing
        Try
            Dim strSelectSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            ' Collects one condition per supplied parameter; they are joined with AND below, so a
            ' row has to satisfy every condition to be returned.
            Dim lstrAndClauses As New List(Of String)
            ' Every query in this class selects these same three columns in this order, so any
            ' change to the list has to be repeated in each method below.
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            ' build where clause if aspParams supplied
            For Each aspParam In aspParams
                ' The column name is taken from the parameter name, so a name without '@' is
                ' refused. Because this throw is inside the Try, the caller receives it wrapped by
                ' the general Catch below, with its prefix added.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to give the column. For example
                ' "@fldGradeCode" becomes "[fldGradeCode] = @fldGradeCode", which compares the
                ' column with the value of the same parameter.
                lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters the list stays empty and no WHERE is added, so the query reads
            ' the whole table. Two parameters give, for example, " WHERE [fldSpecieCode] =
            ' @fldSpecieCode AND [fldGradeCode] = @fldGradeCode".
            If lstrAndClauses.Count > 0 Then
                strSelectSql &= " WHERE " & Join(lstrAndClauses.ToArray, " AND ")
            End If

            ' execute query
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    ' Each query is allowed 30 seconds before it is abandoned with a timeout
                    ' error, which the Catch below wraps.
                    cmdSpecieFastGrade.CommandTimeout = 30
                    ' The caller's own parameter objects are attached here, and their names must
                    ' match the placeholders written into the WHERE text above for the values to
                    ' bind.
                    cmdSpecieFastGrade.Parameters.AddRange(aspParams)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        Using dtSpecieFastGrade As New clsDtSpecieFastGrade()
                            ' The connection is already open, so Fill runs the SELECT on it and
                            ' leaves it open; rows are loaded into the typed table.
                            adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                            ' Only the first row is kept. With several matches the rest are
                            ' discarded, and since this query has no ORDER BY, which row comes
                            ' first is up to the server.
                            If dtSpecieFastGrade.Rows.Count > 0 Then
                                ' The cast relies on clsDtSpecieFastGrade producing rows of type
                                ' clsDrSpecieFastGrade; an InvalidCastException here would be
                                ' wrapped by the general Catch.
                                drSpecieFastGrade = CType(dtSpecieFastGrade.Rows(0), clsDbSpecieFastGrade.clsDrSpecieFastGrade)
                            End If
                        End Using
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not hidden inside an
            ' ApplicationException; a bare Throw keeps the original stack trace.
            Throw

        Catch ex As Exception
            ' SQL errors, timeouts, a Nothing entry in the parameter array and the '@' check above
            ' all arrive here; the original exception is kept as InnerException so the cause is
            ' not lost.
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataRow: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return drSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDrSpecieFastGrade object but returns Nothing if a matching record does not exist.</returns>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbSpecieFastGrade.clsDrSpecieFastGrade
        ' Same as the ParamArray GetDataRow except that string values are matched with LIKE, so
        ' the caller can search by pattern and still gets only the first row.
        Dim drSpecieFastGrade As clsDbSpecieFastGrade.clsDrSpecieFastGrade = Nothing
        Try
            Dim strSelectSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lstrAndClauses As New List(Of String)
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            ' build where clause if aspParams supplied
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice depends on the value's runtime type, not on the column. A String
                ' value such as "A%" gives "[fldGradeCode] LIKE @fldGradeCode", so any wildcard
                ' must be in the value itself; a Short value of 5 gives a plain "=" comparison.
                If TypeOf aspParam.Value Is String Then
                    lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrAndClauses.Count > 0 Then
                ' Mixed parameters are joined the same way, for example "[fldGradeCode] LIKE
                ' @fldGradeCode AND [fldSpecieCode] = @fldSpecieCode".
                strSelectSql &= " WHERE " & Join(lstrAndClauses.ToArray, " AND ")
            End If

            ' execute query
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    cmdSpecieFastGrade.Parameters.AddRange(aspParams)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        Using dtSpecieFastGrade As New clsDtSpecieFastGrade()
                            adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                            If dtSpecieFastGrade.Rows.Count > 0 Then
                                ' As in GetDataRow, only the first matching row is returned and
                                ' there is no ORDER BY to fix which one that is.
                                drSpecieFastGrade = CType(dtSpecieFastGrade.Rows(0), clsDbSpecieFastGrade.clsDrSpecieFastGrade)
                            End If
                        End Using
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataRow: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return drSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDrSpecieFastGrade object but returns Nothing if a matching record does not exist.</returns>
    Friend Shared Function GetDataRow(ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short) As clsDbSpecieFastGrade.clsDrSpecieFastGrade
        ' Looks up by the two fields fldSpecieCode and fldSpeciesFastGradeID together; the WHERE
        ' text is fixed, so no name check is needed.
        Dim drSpecieFastGrade As clsDbSpecieFastGrade.clsDrSpecieFastGrade = Nothing
        Try
            Dim strSelectSql As String
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]" & _
                        " WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Short argument, so both values are
                    ' sent as SmallInt parameters whose names match the placeholders in the text
                    ' above.
                    cmdSpecieFastGrade.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    cmdSpecieFastGrade.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        Using dtSpecieFastGrade As New clsDtSpecieFastGrade()
                            adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                            If dtSpecieFastGrade.Rows.Count > 0 Then
                                ' Returns the first matching row, or leaves Nothing when none
                                ' matched.
                                drSpecieFastGrade = CType(dtSpecieFastGrade.Rows(0), clsDbSpecieFastGrade.clsDrSpecieFastGrade)
                            End If
                        End Using
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataRow: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return drSpecieFastGrade
    End Function

#End Region

#Region " GetData Methods "

    ''' <summary>
    ''' Returns every row of the table as a typed table; with no rows the table is empty rather than
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' Left unassigned at declaration: every path either assigns it inside the Using blocks or
        ' leaves through a Throw, so the Return below never sees an unset value.
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                            " FROM [SpecieFastGrade]"
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        ' The table is created only after the connection has opened, so a
                        ' connection failure throws before any table exists.
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <summary>
    ''' Whole table ordered by the caller's text after it has passed through CheckOrderBy; the
    ''' returned text is appended as it is.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            ' CheckOrderBy runs while the SQL text is built, so anything it throws is also caught
            ' and wrapped by the Catch below.
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]" & _
                        " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDtSpecieFastGrade object containing all records where the supplied aspParams meet supplied criteria.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' Table form of the ParamArray GetDataRow: same equality filter, but every matching row is
        ' returned instead of only the first.
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lstrAndClauses As New List(Of String)
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            ' build where clause if aspParams supplied
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Same mapping as in GetDataRow, for example "@fldSpecieCode" gives
                ' "[fldSpecieCode] = @fldSpecieCode".
                lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' No parameters means no WHERE, and the whole table is returned.
            If lstrAndClauses.Count > 0 Then
                strSelectSql &= " WHERE " & Join(lstrAndClauses.ToArray, " AND ")
            End If

            ' execute query
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    ' Attached after the text is complete so that each placeholder in the WHERE
                    ' clause has a matching parameter.
                    cmdSpecieFastGrade.Parameters.AddRange(aspParams)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDtSpecieFastGrade object containing all records where the supplied aspParams meet supplied criteria.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' Combines the equality filter of GetDataTable with the ordering of GetDataTableSort;
        ' strOrderBy comes first because a ParamArray has to be the last parameter.
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lstrAndClauses As New List(Of String)
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            ' build where clause if aspParams supplied
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrAndClauses.Count > 0 Then
                strSelectSql &= " WHERE " & Join(lstrAndClauses.ToArray, " AND ")
            End If
            ' ORDER BY is appended after any WHERE clause, the order SQL requires; with no
            ' parameters the text goes straight from FROM to ORDER BY.
            strSelectSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' execute query
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    cmdSpecieFastGrade.Parameters.AddRange(aspParams)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDtSpecieFastGrade object containing all records where the supplied aspParams meet supplied criteria.</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' Returns every matching row, using LIKE for string values and "=" for all others, as
        ' GetDataRowLike does for a single row.
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lstrAndClauses As New List(Of String)
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' A DBNull or Nothing value is not a String, so it takes the "=" branch; only
                ' actual String values use LIKE.
                If TypeOf aspParam.Value Is String Then
                    lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrAndClauses.Count > 0 Then
                strSelectSql &= " WHERE " & Join(lstrAndClauses.ToArray, " AND ")
            End If

            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    ' Every clause above refers to a parameter by name, so the whole array has to
                    ' be attached for the query to run.
                    cmdSpecieFastGrade.Parameters.AddRange(aspParams)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDtSpecieFastGrade object containing all records where the supplied aspParams meet supplied criteria.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        ' LIKE filter of GetDataTableLike followed by the ordering of GetDataTableSort, built in
        ' that order.
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lstrAndClauses As New List(Of String)
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' As in the other Like methods, the value's type picks LIKE or "=", and wildcards
                ' come only from the value.
                If TypeOf aspParam.Value Is String Then
                    lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrAndClauses.Count > 0 Then
                strSelectSql &= " WHERE " & Join(lstrAndClauses.ToArray, " AND ")
            End If
            ' Appended only after the WHERE clause is finished, so filter and sort stay in the
            ' order SQL requires.
            strSelectSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    cmdSpecieFastGrade.Parameters.AddRange(aspParams)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <summary>
    ''' Table form of GetDataRow(Short, Short): same fixed filter on both fields, but all matching
    ''' rows are returned rather than only the first.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]" & _
                        " WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    ' Both values are always bound, so each call filters on both fields; there is
                    ' no way here to filter on only one of them.
                    cmdSpecieFastGrade.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    cmdSpecieFastGrade.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <summary>
    ''' Fixed two-field filter of GetDataTable(Short, Short) with the checked ORDER BY text added
    ''' after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal shtfldSpecieCode As Short, ByVal shtfldSpeciesFastGradeID As Short) As clsDbSpecieFastGrade.clsDtSpecieFastGrade
        Dim dtSpecieFastGrade As clsDtSpecieFastGrade
        Try
            Dim strSelectSql As String
            ' The ORDER BY text is built at the same time as the rest of the SQL, so a failure in
            ' CheckOrderBy is wrapped like any query error.
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]" & _
                        " WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID" & _
                        " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    cmdSpecieFastGrade.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    cmdSpecieFastGrade.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dtSpecieFastGrade = New clsDtSpecieFastGrade()
                        adpSpecieFastGrade.Fill(dtSpecieFastGrade)
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataTable: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dtSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDsSpecieFastGrade object (DataSet).</returns>
    Friend Shared Function GetDataSet() As clsDsSpecieFastGrade
        ' Reads the whole table into the typed data set rather than a lone table, for callers that
        ' need a DataSet.
        Dim dsSpecieFastGrade As clsDsSpecieFastGrade
        Try
            Dim strSelectSql As String
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dsSpecieFastGrade = New clsDsSpecieFastGrade()
                        ' The table name passed to Fill decides which table of the data set
                        ' receives the rows; a table of that name is created if the data set does
                        ' not already have one.
                        adpSpecieFastGrade.Fill(dsSpecieFastGrade, "SpecieFastGrade")
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataSet: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dsSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDsSpecieFastGrade object (DataSet).</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSpecieFastGrade
        ' Whole table in data set form, ordered by the checked text from CheckOrderBy.
        Dim dsSpecieFastGrade As clsDsSpecieFastGrade
        Try
            Dim strSelectSql As String
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]" & _
                        " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dsSpecieFastGrade = New clsDsSpecieFastGrade()
                        ' Rows arrive in the order given by ORDER BY and go into the data set's
                        ' "SpecieFastGrade" table.
                        adpSpecieFastGrade.Fill(dsSpecieFastGrade, "SpecieFastGrade")
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataSet: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return dsSpecieFastGrade
    End Function

    ''' <returns>Returns a clsDsSpecieFastGrade object (DataSet).</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsSpecieFastGrade
        ' Data set form of the ParamArray GetDataTable: the same name-to-column equality filter,
        ' with the rows loaded into the "SpecieFastGrade" table of a typed data set.
        Dim dsSpecieFastGrade As clsDsSpecieFastGrade
        Try
            Dim strSelectSql As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim lstrAndClauses As New List(Of String)
            strSelectSql = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode]" & _
                        " FROM [SpecieFastGrade]"
            ' build where clause if aspParams supplied
            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Each name must start with '@'; "@fldGradeCode" becomes "[fldGradeCode] =
                ' @fldGradeCode" and is joined to the others with AND.
                lstrAndClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrAndClauses.Count > 0 Then
                strSelectSql &= " WHERE " & Join(lstrAndClauses.ToArray, " AND ")
            End If

            ' execute query
            Using cnSpecieFastGrade As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSpecieFastGrade.Open()
                Using cmdSpecieFastGrade As New System.Data.SqlClient.SqlCommand(strSelectSql, cnSpecieFastGrade)
                    cmdSpecieFastGrade.CommandTimeout = 30
                    cmdSpecieFastGrade.Parameters.AddRange(aspParams)
                    Using adpSpecieFastGrade As New System.Data.SqlClient.SqlDataAdapter(cmdSpecieFastGrade)
                        dsSpecieFastGrade = New clsDsSpecieFastGrade()
                        ' Filled under the same table name as in GetDataSet, so callers find the
                        ' filtered rows in the same place as the unfiltered ones.
                        adpSpecieFastGrade.Fill(dsSpecieFastGrade, "SpecieFastGrade")
                    End Using
                End Using
                cnSpecieFastGrade.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSpecieFastGrade.GetDataSet: " &
                                  "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        ' Reached only after a successful fill; any failure leaves through the Catch blocks above
        ' instead.
        Return dsSpecieFastGrade
    End Function


#End Region

#End Region

End Class
