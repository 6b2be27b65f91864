' Reads rows of the NLISExceptions table into the typed row, table and data-set classes
' clsDrNLISExceptions, clsDtNLISExceptions and clsDsNLISExceptions. Each method builds a SELECT of
' the same seven columns, then adds one of three kinds of filter: none, a match on
' fldNLISExceptionID, or a WHERE clause built from caller-supplied SqlParameters, which the Like
' variants turn into LIKE tests for string values. The Sort variants then append an ORDER BY whose
' text comes from OrderByTerm. Every method opens and disposes its own connection from
' modGlobals.Connection.PcsConnectionString, so no state is shared between calls and they can be
' called in any order. Failures come back as an ApplicationException naming the method, with the
' original error as InnerException.
Partial Friend NotInheritable Class clsDbNLISExceptions

#Region "GET DATA ROW"
#Region "FULL PRIMARY KEY"
    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty; with no ORDER
    ''' BY, which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrNLISExceptions
        ' Stays Nothing unless the fill yields at least one row, so callers must test for Nothing
        ' rather than expect an exception on an empty result.
        Dim drfldData As clsDrNLISExceptions = Nothing

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            ' The connection lives only for this call; End Using disposes it even when Fill
            ' throws.
            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    ' Measured in seconds; a query that runs longer raises a SqlException, which
                    ' the Catch below wraps.
                    cmdDB.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        Using dtData As New clsDbNLISExceptions.clsDtNLISExceptions
                            ' Fill creates one row per result row in the typed table; an empty
                            ' result leaves Rows.Count at 0 and is not an error.
                            daData.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then
                                ' Only the first row is kept; any further matching rows are
                                ' discarded with the table.
                                drfldData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is passed through as it is, so a thread abort is not turned
            ' into an ApplicationException by the general Catch below.
            Throw
        Catch ex As Exception
            ' The wrapper keeps the original exception as InnerException and copies its message,
            ' so callers get the method name and the cause in one string.
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return drfldData
    End Function
#End Region
#Region "PARTIAL PRIMARY KEY"
    Friend Shared Function GetDataRow( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDrNLISExceptions
        Dim drfldData As clsDrNLISExceptions = Nothing

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"
            ' One "[column] = @column" term per parameter; the terms are ANDed, so a row must
            ' satisfy every one.
            Dim lstWhereClause As New Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The column name is derived from the parameter name, so a name without "@" cannot
                ' form a valid term. This throw sits inside the Try, so the caller sees it wrapped
                ' as "Error retrieving data from table ...: Parameter name missing leading
                ' '@'...".
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                ' Trim("@"c) strips "@" from both ends, e.g. "@fldNLISExceptionRFID" gives
                ' "[fldNLISExceptionRFID] = @fldNLISExceptionRFID"; the parameter name must
                ' therefore be an exact column name after the "@".
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With an empty parameter array no WHERE is added and every row of the table is read.
            If (lstWhereClause.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    ' The same parameter objects named in the WHERE terms are attached here, so
                    ' names and values line up. A SqlParameter can belong to only one command's
                    ' collection at a time, so callers should pass new parameter objects on each
                    ' call.
                    cmdDB.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        Using dtData As New clsDbNLISExceptions.clsDtNLISExceptions
                            daData.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then
                                ' As in the other overloads, only the first matching row is
                                ' returned, and Nothing when nothing matches.
                                drfldData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: " & _
                    "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return drfldData
    End Function

    Friend Shared Function GetDataRowLike( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDrNLISExceptions
        Dim drfldData As clsDrNLISExceptions = Nothing

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"
            Dim lstWhereClause As New Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value: a String chooses LIKE, while Nothing,
                ' DBNull or a number such as a Long ID falls to the "=" branch.
                If (TypeOf spParam.Value Is String) Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Under SQL's usual NULL comparison a DBNull value compared with "=" matches
                    ' no rows.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClause.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        Using dtData As New clsDbNLISExceptions.clsDtNLISExceptions
                            daData.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then
                                drfldData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: " & _
                    "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return drfldData
    End Function

    ''' <summary>
    ''' Reads the row whose fldNLISExceptionID equals the given value, or returns Nothing when no
    ''' row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal lngfldNLISExceptionID As Long _
            ) As clsDrNLISExceptions
        Dim drfldData As clsDrNLISExceptions = Nothing

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument (bigint), and the
                    ' value is sent as a parameter rather than placed in the SQL text.
                    cmdDB.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        Using dtData As New clsDbNLISExceptions.clsDtNLISExceptions
                            daData.Fill(dtData)
                            If (dtData.Rows.Count > 0) Then
                                drfldData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataRow: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return drfldData
    End Function
#End Region
#End Region

#Region "GET DATA TABLE"
#Region "FULL PRIMARY KEY"
    ''' <summary>
    ''' Reads the whole table; an empty table comes back as an empty clsDtNLISExceptions, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        ' The table is created only inside the Try; if anything fails the method
                        ' throws, so the Return never sees an unassigned variable.
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        ' Unlike the row readers, the table is not inside a Using, so the caller receives it
        ' intact and owns it.
        Return dtData
    End Function

    ''' <summary>
    ''' Reads every row, sorted by whatever OrderByTerm returns for strOrderBy, which is placed
    ''' after ORDER BY in the SQL text.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String _
            ) As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            ' strOrderBy is placed into the SQL text as-is rather than sent as a parameter, so it
            ' must be valid ORDER BY text such as "[fldNLISExceptionDate] DESC".
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function
#End Region
#Region "PARTIAL PRIMARY KEY"
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"
            Dim lstWhereClause As New Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                ' Column name comes from the parameter name minus its "@", as in GetDataRow, so
                ' each parameter name must match a column exactly.
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (lstWhereClause.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                    "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function
    ''' <summary>
    ''' Combines the equality filter with sorting; the WHERE terms must be added before ORDER BY
    ''' because SQL requires that clause order.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"
            Dim lstWhereClause As New Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (lstWhereClause.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE, so with no parameters the query is simply the
            ' full table sorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                    "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Table counterpart of GetDataRowLike: String values use LIKE and every other value uses "=",
    ''' all terms ANDed.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"
            Dim lstWhereClause As New Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                ' A string without wildcards passed here still matches much like "=", since LIKE
                ' then needs the whole value to match.
                If (TypeOf spParam.Value Is String) Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClause.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                    "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"
            Dim lstWhereClause As New Generic.List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                            spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClause.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause for the same clause-order reason as in
            ' GetDataTableSort.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.AddRange(aspParams)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                    "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Returns a table holding the rows with the given fldNLISExceptionID; an unknown ID gives an
    ''' empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal lngfldNLISExceptionID As Long _
            ) As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    ' Same bigint parameter as the ID overload of GetDataRow.
                    cmdDB.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' ID filter with an ORDER BY from OrderByTerm; the sort only changes the result if more than
    ''' one row shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldNLISExceptionID As Long _
            ) As clsDtNLISExceptions
        Dim dtData As clsDtNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "WHERE [fldNLISExceptionID] = @fldNLISExceptionID " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    cmdDB.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dtData = New clsDbNLISExceptions.clsDtNLISExceptions
                        daData.Fill(dtData)
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataTable: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dtData
    End Function
#End Region
#End Region

#Region "GET DATA SET"
    ''' <summary>
    ''' Reads the whole table into a new typed data set instead of a standalone table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsNLISExceptions
        Dim dsData As clsDsNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions]"

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dsData = New clsDsNLISExceptions
                        ' The rows go into the DataTable named "NLISExceptions" in the data set,
                        ' which Fill creates if the data set does not already contain a table of
                        ' that name.
                        daData.Fill(dsData, "NLISExceptions")
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableSort: every row, ordered by the OrderByTerm result for
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String _
            ) As clsDsNLISExceptions
        Dim dsData As clsDsNLISExceptions

        Try
            Dim strSQL As String = "SELECT " & _
                        "[fldNLISExceptionID], " & _
                        "[fldNLISExceptionType], " & _
                        "[fldNLISExceptionNLISID], " & _
                        "[fldNLISExceptionRFID], " & _
                        "[fldNLISExceptionStatusCode], " & _
                        "[fldNLISExceptionProgramCode], " & _
                        "[fldNLISExceptionDate] " & _
                    "FROM [NLISExceptions] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnnDB As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnnDB.Open()

                Using cmdDB As New SqlClient.SqlCommand(strSQL, cnnDB)
                    cmdDB.CommandTimeout = 30
                    Using daData As New SqlClient.SqlDataAdapter(cmdDB)
                        dsData = New clsDsNLISExceptions
                        ' Fills the same "NLISExceptions" table name as GetDataSet, so callers can
                        ' find the rows in the same place whichever of the two they call.
                        daData.Fill(dsData, "NLISExceptions")
                    End Using
                End Using

                cnnDB.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.GetDataSet: " & _
                "Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try

        Return dsData
    End Function
#End Region

End Class
