' Reads rows of the BoningEntry table over a connection the caller supplies, and returns them as a
' single typed row, a typed table or a typed dataset. Every reader builds the same seven-column
' SELECT. It may add a WHERE clause, either on the entry ID or from SqlParameter objects whose
' names double as column names. The Sort readers also add an ORDER BY clause, after CheckOrderBy
' has vetted the caller's text, and the Like readers turn string-valued parameters into LIKE
' tests. Each method runs one SqlCommand through a SqlDataAdapter and wraps any failure except a
' thread abort in an ApplicationException.
Option Explicit On
Option Strict Off
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBoningEntry

    ''' <summary>
    ''' Guards the text that is pasted after ORDER BY, since that text cannot be sent as a
    ''' parameter. Only column names, each with an optional ASC or DESC, pass, so quotes,
    ''' semicolons, parentheses and hyphens are refused. For example "[fldBoningEntryDate] DESC,
    ''' fldOperatorCode" passes, and "fldBoningEntryWeight;" fails on the semicolon.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Nothing is treated as an empty string, and the empty string matches, so neither throws
        ' here.
        If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
            ' The message carries the rejected text. Each reader calls this inside its Try, so its
            ' outer Catch wraps this exception in a second ApplicationException, and the caller
            ' sees both messages.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Looks up one entry by ID and returns it as a typed row, or Nothing when no row has that ID.
    ''' The GetDataTable overload with the same arguments returns an empty table in that case
    ''' instead.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                     ByVal lngfldBoningEntryID As Long) _
     As clsDrBoningEntry

        ' Starts as Nothing, so a missing ID falls through to the Return unchanged.
        Dim drData As clsDrBoningEntry = Nothing

        Try

            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry] " _
            & "WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' The connection is neither opened nor closed here. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterward, and it leaves an already open connection
            ' open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' After thirty seconds the query is abandoned. The resulting SqlException reaches
                ' the caller wrapped by the Catch below.
                scCommand.CommandTimeout = 30

                ' The ID travels as a parameter rather than as SQL text. AddWithValue infers a
                ' bigint from the Long.
                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtBoningEntry
                        sdaAdapter.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is taken, so any further rows with the same ID
                            ' would be ignored. Option Strict Off lets the DataRow from Rows(0) be
                            ' assigned to the typed row variable, with the conversion checked at
                            ' run time.
                            drData = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is rather than wrapped, so code higher up still
            ' sees its own type.
            Throw
        Catch Ex As Exception
            ' Every other failure becomes an ApplicationException that names the method and table,
            ' with the original kept as InnerException. This includes an unusable connection, a
            ' timeout or an SQL error from the server.
            Throw New ApplicationException("clsDbBoningEntry.GetDataRow: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed table. When the table has no rows the result
    ''' is an empty table, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
     As clsDtBoningEntry

        ' Stays unassigned until Fill. Every Catch path throws, so an unassigned value is never
        ' returned.
        Dim dtData As clsDtBoningEntry

        Try

            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' A new table is made on each call, so the caller owns the result and earlier
                    ' results are not touched.
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Same query as the unfiltered GetDataTable, sorted by the caller's text. In every Sort reader
    ''' the sort text is the first argument, ahead of the connection.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                           ByVal scConnection As SqlConnection) _
     As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            ' Checked before the SQL is built, so a rejected sort never reaches the server. The
            ' Catch below wraps the thrown error.
            CheckOrderBy(strOrderBy)

            ' The caller's text is passed through OrderByTerm and appended after ORDER BY.
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams _
                                        As SqlParameter()) As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            ' With no parameters the loop does nothing, no WHERE is added and every row comes
            ' back.
            For Each spParam As SqlParameter In aspParams
                ' A name without a leading @ is refused before any command is created, so no query
                ' runs for that call.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes @ from both ends, so @fldOperatorCode becomes
                    ' [fldOperatorCode]. A name that is not a column of BoningEntry fails at the
                    ' server and surfaces through the Catch.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                     & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                ' Because the conditions are joined with AND, a row must meet every one of them to
                ' be returned.
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                ' These SqlParameter objects supply the values that the WHERE text refers to by
                ' name. A SqlParameter can sit in only one parameter collection, so adding one
                ' that another command still holds throws. A DBNull value gives [column] = NULL,
                ' which matches no row under the default ANSI_NULLS setting.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Combines the parameter-equality filter of the previous overload with a checked sort.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                           ByVal scConnection As SqlConnection, _
                                           ByVal ParamArray aspParams _
                                            As SqlParameter()) _
     As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            ' The sort text is validated first, even before the parameter names are checked.
            CheckOrderBy(strOrderBy)

            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                     & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Must come after the WHERE is added. Reversing these two steps would put WHERE after
            ' ORDER BY, and the server would reject the statement.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                           ByVal ParamArray aspParams _
                                            As SqlParameter()) _
     As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test is on the runtime type of Value, not on the parameter's SqlDbType.
                    ' A string held in a parameter typed as a number still gets LIKE, and a DBNull
                    ' value gets =.
                    If TypeOf spParam.Value Is String Then
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Numbers, dates and any other non-string values keep exact equality.
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' LIKE filtering as in GetDataTableLike plus a checked sort, with the sort text first in the
    ''' argument list.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                               ByVal scConnection _
                                                As SqlConnection, _
                                               ByVal ParamArray aspParams _
                                                As SqlParameter()) _
     As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            CheckOrderBy(strOrderBy)

            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Appended after the WHERE, for the same clause-order reason as in the other Sort
            ' readers.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' Returns the entry with this ID as a typed table holding that row, or an empty table when
    ''' none matches, where GetDataRow would return Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                      ByVal lngfldBoningEntryID As Long) _
     As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry] " _
            & "WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' The sort applies only to rows sharing one ID, so it changes the output only when more than
    ''' one row has that ID.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                           ByVal scConnection As SqlConnection, _
                                           ByVal lngfldBoningEntryID _
                                            As Long) _
     As clsDtBoningEntry

        Dim dtData As clsDtBoningEntry

        Try

            CheckOrderBy(strOrderBy)

            ' The ORDER BY follows the fixed WHERE on the ID in the same statement. The ID itself
            ' is still bound as a parameter.
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry] " _
            & "WHERE [fldBoningEntryID] = @fldBoningEntryID ORDER BY " _
            & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntry
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataTable: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Same query as the unfiltered GetDataTable, but the rows go into a new typed dataset under
    ''' the table name BoningEntry.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) _
     As clsDsBoningEntry

        Dim dsData As clsDsBoningEntry

        Try

            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntry
                    ' Fill with a table name fills the dataset table of that name and creates it
                    ' if there is none. If the typed dataset's own table had a different name, the
                    ' rows would land in a separate table called BoningEntry.
                    sdaAdapter.Fill(dsData, "BoningEntry")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Dataset form of the sorted, unfiltered read. The sort text is checked before the SQL is
    ''' built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection) _
     As clsDsBoningEntry

        Dim dsData As clsDsBoningEntry

        Try

            CheckOrderBy(strOrderBy)

            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntry
                    sdaAdapter.Fill(dsData, "BoningEntry")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Dataset form of the parameter-equality filter. The WHERE is built the same way as in the
    ''' GetDataTable overload that takes parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams As SqlParameter()) _
     As clsDsBoningEntry

        Dim dsData As clsDsBoningEntry

        Try

            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            ' A name failing the @ check aborts the whole call before any command exists, so none
            ' of the other parameters are applied either.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                     & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntry
                    ' The filtered rows are placed in the BoningEntry table of the new dataset, as
                    ' in the unfiltered GetDataSet.
                    sdaAdapter.Fill(dsData, "BoningEntry")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Dataset form of the equality filter with a sort. The sort text is checked before the names
    ''' are.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams _
                                          As SqlParameter()) _
     As clsDsBoningEntry

        Dim dsData As clsDsBoningEntry

        Try

            CheckOrderBy(strOrderBy)

            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                     & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Added after the WHERE so the clauses reach the server in the order SQL requires.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntry
                    sdaAdapter.Fill(dsData, "BoningEntry")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Dataset form of the LIKE filter. String values get LIKE and all others get =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams _
                                          As SqlParameter()) _
     As clsDsBoningEntry

        Dim dsData As clsDsBoningEntry

        Try

            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Chosen by the runtime type of Value, as in GetDataTableLike.
                    If TypeOf spParam.Value Is String Then
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntry
                    sdaAdapter.Fill(dsData, "BoningEntry")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Dataset form of the LIKE filter with a checked sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams _
                                              As SqlParameter()) _
     As clsDsBoningEntry

        Dim dsData As clsDsBoningEntry

        Try

            CheckOrderBy(strOrderBy)

            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing " _
                     & "leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) _
                         & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Placed after the WHERE, as in every other Sort reader.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntry
                    sdaAdapter.Fill(dsData, "BoningEntry")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Dataset form of the ID lookup. Its BoningEntry table holds the rows with that ID, or none.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                     ByVal lngfldBoningEntryID As Long) _
     As clsDsBoningEntry

        Dim dsData As clsDsBoningEntry

        Try

            Dim strSQL As String = "SELECT " _
            & "[fldBoningEntryID], " _
            & "[fldBoningEntryDate], " _
            & "[fldOperatorCode], " _
            & "[fldBoningEntryWeight], " _
            & "[fldBoningEntryBodyNumber], " _
            & "[fldBoningEntryStatusID], " _
            & "[fldBoningEntrySize] " _
            & "FROM [BoningEntry] " _
            & "WHERE [fldBoningEntryID] = @fldBoningEntryID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntry
                    ' Fills the same table name as the other GetDataSet readers, so callers find
                    ' the rows in one place whichever reader they use.
                    sdaAdapter.Fill(dsData, "BoningEntry")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: " _
             & "Error retrieving data from table ""BoningEntry"": " _
             & Ex.Message, Ex)
        End Try

        Return dsData

    End Function

End Class
