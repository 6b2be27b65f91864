' Reads rows from the DeltaUpdates table into typed row, table and data set objects, always
' selecting the same four columns DeltaID, UpdatedTable, PrimaryKey and Operation. Each read
' function builds its SELECT text and runs it through a SqlCommand and SqlDataAdapter on the
' caller's connection with a 15-second timeout. It then fills a fresh clsRalbetoDtDeltaUpdates or
' clsRalbetoDsDeltaUpdates. Filtered variants turn each passed SqlParameter into a column test
' named after the parameter and join the tests with AND, while the Like variants use LIKE for
' string values. Sort variants append ORDER BY text that first passes through ValidateOrderBy, and
' failures come back wrapped in an ApplicationException, except thread aborts, which pass through
' untouched.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates
#Region "Public Functions"

    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
        ) As clsRalbetoDrDeltaUpdates

        ' Stays Nothing unless the fill yields at least one row, which lets callers tell "not
        ' found" apart from a failure, since failures throw.
        Dim drReturn As clsRalbetoDrDeltaUpdates = Nothing

        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            ' Fixed base query; the WHERE clause, if any, is appended below.
            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            ' Example: parameters @UpdatedTable = "Pumps" and @Operation = "I" produce the clauses
            ' [UpdatedTable] = @UpdatedTable and [Operation] = @Operation, which are joined by AND
            ' below.
            For Each spCurrent In aspParams
                ' The name must start with '@' because it serves both as the SQL placeholder and,
                ' once stripped, as the column name. A bad name throws here, before any query
                ' runs, and the outer Catch then wraps it.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@DeltaID" gives the column [DeltaID]; the
                ' value itself never enters the SQL text and travels only as a parameter.
                listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            ' With no parameters the query has no WHERE, so the first row of the whole table is
            ' returned.
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")

            ' The command runs on the caller's connection. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards, but leaves an already open one open.
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                ' CommandTimeout is in seconds; a query that runs longer raises a SqlException,
                ' which the Catch below wraps.
                cmdSelect.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached, so their names match the
                ' placeholders built above exactly.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dt As New clsRalbetoDtDeltaUpdates
                        ' Fill maps the four result columns onto the typed table's columns by
                        ' name.
                        daSql.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first returned row is handed back, and Nothing means no
                            ' match. With no ORDER BY, which row comes first is not fixed when
                            ' several rows match. The cast relies on clsRalbetoDtDeltaUpdates
                            ' producing rows of type clsRalbetoDrDeltaUpdates.
                            drReturn = CType(dt.Rows(0), clsRalbetoDrDeltaUpdates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing keeps an aborting thread's exception unwrapped, so it is not turned into
            ' the ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other failure is rethrown with the method and table prefixed to the message,
            ' including the missing-'@' check above. The original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
        ) As clsRalbetoDrDeltaUpdates

        Dim drReturn As clsRalbetoDrDeltaUpdates = Nothing

        ' Building the SQL and filling both sit inside the Try, so validation errors and database
        ' errors reach the caller the same way.
        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The choice depends on the runtime type of Value: a String gets LIKE, while an
                ' Integer, DBNull.Value or a Value left as Nothing gets =.
                If TypeOf spCurrent.Value Is String Then
                    listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dt As New clsRalbetoDtDeltaUpdates
                        daSql.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only the first matching row is returned. A LIKE pattern can match
                            ' several rows, and with no ORDER BY nothing fixes which of them comes
                            ' first.
                            drReturn = CType(dt.Rows(0), clsRalbetoDrDeltaUpdates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function
    ''' <summary>
    ''' Overload that looks up rows by DeltaID with a fixed query text, so no parameter-name checks
    ''' are needed.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intDeltaID As Integer _
        ) As clsRalbetoDrDeltaUpdates

        Dim drReturn As clsRalbetoDrDeltaUpdates = Nothing

        Try
            Dim strSql As String

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, giving an int
                ' parameter.
                cmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dt As New clsRalbetoDtDeltaUpdates
                        daSql.Fill(dt)
                        ' Nothing is returned when no row has this DeltaID.
                        If dt.Rows.Count > 0 Then
                            drReturn = CType(dt.Rows(0), clsRalbetoDrDeltaUpdates)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataRow: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function
    ''' <summary>
    ''' Returns every row of DeltaUpdates in a new typed table; an empty table, not Nothing, means
    ''' there were no rows.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection _
        ) As clsRalbetoDtDeltaUpdates

        ' Assigned only inside the Using blocks; any failure throws before the Return, so the
        ' caller never receives an unassigned value.
        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Created inside the adapter's Using but not itself disposed, because it is
                    ' handed to the caller.
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Like GetDataTable but sorted. strOrderBy is raw SQL text such as "[DeltaID] DESC", not a
    ''' parameter, so it goes through ValidateOrderBy first.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection _
        ) As clsRalbetoDtDeltaUpdates

        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String

            ' ValidateOrderBy runs while the string is built, so an invalid sort throws before any
            ' command is created, and the outer Catch wraps it.
            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' A fresh table is made on each call, so results never mix with rows from
                    ' earlier reads.
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Returns all rows whose columns equal every passed parameter. With no parameters there is no
    ''' filter, and the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
        ) As clsRalbetoDtDeltaUpdates

        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            ' Same name-to-column rule as GetDataRow: "@Operation" must name the real column
            ' [Operation], or SQL Server rejects the query as naming an invalid column and the
            ' error is wrapped below.
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    ' Rows land in the typed table in the order SQL Server returns them, which is
                    ' not fixed without ORDER BY.
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Combines the equality filter with a validated ORDER BY. The parameters must come last as a
    ''' ParamArray, which is why the sort text is the first argument in the signature.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
        ) As clsRalbetoDtDeltaUpdates

        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            ' ORDER BY is appended after WHERE, as SQL requires. With no parameters the text
            ' becomes "... FROM [DeltaUpdates] ORDER BY ..." directly.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Table form of GetDataRowLike: every row matching all conditions is returned, with LIKE for
    ''' string values and = for the rest.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
       ByVal scConnection As SqlClient.SqlConnection, _
       ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
       ) As clsRalbetoDtDeltaUpdates

        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Example: @UpdatedTable = "Tank%" and @DeltaID = 7 yield [UpdatedTable] LIKE
                ' @UpdatedTable AND [DeltaID] = @DeltaID.
                If TypeOf spCurrent.Value Is String Then
                    listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The parameter values are sent unchanged, so any % or _ in a string value acts as
                ' a LIKE wildcard, not a literal character.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' LIKE filter plus validated sort: it builds the clauses exactly as GetDataTableLike does,
    ''' then appends ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
        ) As clsRalbetoDtDeltaUpdates

        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                If TypeOf spCurrent.Value Is String Then
                    listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            ' ValidateOrderBy is called even with an empty parameter list, so a bad sort text
            ' throws whatever the filter is.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Returns a table rather than a single row for one DeltaID: zero or more rows, and never
    ''' Nothing on success.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intDeltaID As Integer _
        ) As clsRalbetoDtDeltaUpdates

        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Sorted variant of the DeltaID lookup; the ORDER BY only affects the result when more than
    ''' one row shares the DeltaID.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intDeltaID As Integer _
        ) As clsRalbetoDtDeltaUpdates

        Dim dtReturn As clsRalbetoDtDeltaUpdates

        Try
            Dim strSql As String

            ' The DeltaID test is parameterised while the sort text is concatenated, so only the
            ' sort needs ValidateOrderBy.
            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID ORDER BY " & ValidateOrderBy(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtDeltaUpdates
                    daSql.Fill(dtReturn)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Returns all rows wrapped in a new typed data set instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
       ByVal scConnection As SqlClient.SqlConnection _
       ) As clsRalbetoDsDeltaUpdates

        Dim dsReturn As clsRalbetoDsDeltaUpdates

        Try
            Dim strSql As String

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsDeltaUpdates
                    ' Naming the source table "DeltaUpdates" makes Fill put the rows into the data
                    ' set's table of that name, creating one if the data set has none.
                    daSql.Fill(dsReturn, "DeltaUpdates")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Data set form of the sorted, unfiltered read.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection _
    ) As clsRalbetoDsDeltaUpdates

        Dim dsReturn As clsRalbetoDsDeltaUpdates

        Try
            Dim strSql As String

            ' As in the table versions, the validated sort text is appended directly to the fixed
            ' query.
            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsDeltaUpdates
                    daSql.Fill(dsReturn, "DeltaUpdates")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Data set form of the equality-filtered read.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
        ) As clsRalbetoDsDeltaUpdates

        Dim dsReturn As clsRalbetoDsDeltaUpdates

        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Parameters are attached after the WHERE text is complete. Each placeholder has
                ' exactly one matching parameter, because both come from the same array.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsDeltaUpdates
                    daSql.Fill(dsReturn, "DeltaUpdates")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Data set form of the filtered, sorted read; string values here still use =, not LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
        ) As clsRalbetoDsDeltaUpdates

        Dim dsReturn As clsRalbetoDsDeltaUpdates

        Try
            Dim strSql As String
            Dim spCurrent As SqlParameter
            Dim listClauses As New List(Of String)

            strSql = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                listClauses.Add("[" & spCurrent.ParameterName.Trim(New Char(0) {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If listClauses.Count > 0 Then strSql &= " WHERE " & Join(listClauses.ToArray, " AND ")
            ' The sort is validated after the filter clauses are built, but before any command
            ' exists.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSql As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsDeltaUpdates
                    daSql.Fill(dsReturn, "DeltaUpdates")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

#End Region

    ''' <summary>
    ''' Checks text that is concatenated straight into the ORDER BY clause. Only column names, each
    ''' with an optional ASC or DESC, pass, so "[Operation] DESC, [DeltaID]" is accepted while
    ''' anything with a semicolon, quote, hyphen or parenthesis throws. Nothing skips the check, and
    ''' an empty string also passes because the pattern allows zero characters; both leave the rows
    ''' unsorted.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' A strOrderBy of Nothing is not tested against the pattern and goes straight to
        ' OrderByTerm. Any other string reaches OrderByTerm only after Regex.IsMatch finds the
        ' pattern in it.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The message repeats the rejected text, and each calling function wraps this
            ' exception in its own ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The value handed back is OrderByTerm's result, not strOrderBy itself, and this result is
        ' what every Sort function places after ORDER BY.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
