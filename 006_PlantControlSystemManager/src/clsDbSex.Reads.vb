' Reads rows from the Sex table in SQL Server and returns them as one typed row (clsDrSex), a
' typed table (clsDtSex) or a typed dataset (clsDsSex). Each method runs a SELECT over the same
' three columns. Some add a WHERE clause built from caller-supplied SqlParameters: plain equality,
' or LIKE for string values in the Like variants. Some add an ORDER BY that CheckOrderBy checks
' and OrderByTerm produces. Every call opens its own connection from
' modGlobals.Connection.PcsConnectionString, fills a new result object through a SqlDataAdapter
' and closes the connection, so nothing is cached between calls here. Any failure other than a
' thread abort is rethrown as an ApplicationException, with the original kept as the inner
' exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSex

#Region "Methods"

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrSex

        ' Stays Nothing when the query returns no rows, so callers must test for Nothing before
        ' using the result.
        Dim drReturn As clsDrSex = Nothing

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            ' The SQL text is built from the parameter names, so each name must start with '@'. A
            ' bad name throws before any connection opens, and the Catch below rewraps that error
            ' like any other.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values whose runtime type is String get LIKE, so the caller can use % and _
                ' wildcards. Numbers, booleans, DBNull and Nothing all fall through to "=".
                If TypeOf spParam.Value Is String Then
                    ' Trim with '@' strips that character from both ends of the name, so
                    ' "@fldSexCode" becomes the column [fldSexCode] while the original name stays
                    ' as the placeholder.
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE clause is added, so every row is read and the first one
            ' the server returns is the result.
            If slCriteria.Count > 0 Then
                ' Joining with AND means a row must satisfy every criterion. Two parameters give,
                ' for example, "WHERE [fldSexCode] LIKE @fldSexCode AND [fldSexActive] =
                ' @fldSexActive".
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                ' The command text and the parameter collection both come from the same
                ' ParameterName values, so every placeholder in the WHERE clause has a matching
                ' parameter.
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    ' Timeout in seconds for the query; the same 30-second value is used by every
                    ' method here.
                    cmDb.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached directly, so their names,
                    ' values and types are what the server sees.
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        ' The typed table is a temporary holder; only its first row leaves this
                        ' method.
                        Using dtTable As New clsDtSex
                            daDta.Fill(dtTable)
                            ' No ORDER BY is added, so when several rows match, which one counts
                            ' as row 0 depends on the server's return order.
                            If dtTable.Rows.Count > 0 Then drReturn = dtTable.Rows(0)
                        End Using
                    End Using
                End Using
                ' Closing explicitly releases the connection as soon as the read is done; the
                ' enclosing Using would also close it on dispose.
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the bad-name exception above and SQL errors,
            ' adding the table name to the message and keeping the original as the inner
            ' exception.
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function
    ''' <summary>
    ''' Looks up a single row by exact code. Returns the first matching row, or Nothing when the
    ''' code is not found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldSexCode As String) As clsDrSex

        ' Stays Nothing when no row has this code.
        Dim drReturn As clsDrSex = Nothing

        Try

            Dim sSQL As String

            ' Get data
            '---------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                   "FROM [Sex] " & _
                   "WHERE [fldSexCode] = @fldSexCode"

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET String, so the code is sent
                    ' as a Unicode string.
                    cmDb.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                    Using daDta As New SqlDataAdapter(cmDb)
                        Using dtTable As New clsDtSex
                            daDta.Fill(dtTable)
                            ' If more than one row shares the code, only the first returned is
                            ' kept.
                            If dtTable.Rows.Count > 0 Then drReturn = dtTable.Rows(0)
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function
    ''' <summary>
    ''' Reads every row of the table with no filter and no ordering. When the table is empty, the
    ''' result is an empty but non-Nothing clsDtSex.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtSex

        ' Assigned only inside the Try; any failure throws instead of returning, so Return always
        ' sees a filled table.
        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String

            ' Get data
            '---------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    Using daDta As New SqlDataAdapter(cmDb)
                        ' The table is created only after the connection has opened. It is not
                        ' wrapped in Using because ownership passes to the caller.
                        dtReturn = New clsDtSex
                        ' Fill adds the rows to the typed table's existing columns.
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Same as the parameterless GetDataTable, but sorted by the order text the caller supplies.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSex

        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String

            ' Runs before the SQL text is built and before any connection is opened, and
            ' OrderByTerm then supplies the text actually placed after ORDER BY. Any exception it
            ' raises is rewrapped by the Catch below.
            CheckOrderBy(strOrderBy)

            ' Get data
            '---------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex] " & _
                       "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    Using daDta As New SqlDataAdapter(cmDb)
                        dtReturn = New clsDtSex
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            ' Wraps order-check errors and database errors alike, keeping the original as the
            ' inner exception.
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Filters by exact equality on every parameter; unlike the Like variants, string values are
    ''' compared with "=" too. Passing an empty array reads every row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            ' Same '@' rule and name-to-column mapping as the LIKE builders: "@fldSexActive" is
            ' matched against the column [fldSexActive].
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only, so a string value such as "A%" is matched literally rather than
                ' as a pattern.
                slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If slCriteria.Count > 0 Then
                ' Omitted when the array is empty, which leaves an unfiltered SELECT.
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    ' Adds the caller's parameters so that each placeholder written into the WHERE
                    ' clause has a value.
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dtReturn = New clsDtSex
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            ' A bad parameter name throws here, before the order text is checked.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If slCriteria.Count > 0 Then
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If
            ' Checked only after the WHERE clause is complete, so the ORDER BY text is appended
            ' last.
            CheckOrderBy(strOrderBy)
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    ' The order text adds no placeholders, so the caller's parameters are the only
                    ' ones the command needs.
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dtReturn = New clsDtSex
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Table form of GetDataRowLike: returns every matching row rather than the first. String
    ''' values use LIKE, so a string without wildcards behaves like an equality test.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice of operator is made per parameter from its value's type. Mixing a
                ' string and a non-string parameter gives one LIKE term and one "=" term, joined
                ' with AND.
                If TypeOf spParam.Value Is String Then
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters this returns the whole table.
            If slCriteria.Count > 0 Then
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dtReturn = New clsDtSex
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Pattern filtering plus sort. As in GetDataTableSort with parameters, the WHERE text comes
    ''' before the ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtSex

        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string value means pattern matching; any other value means exact equality.
                If TypeOf spParam.Value Is String Then
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slCriteria.Count > 0 Then
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If
            ' Checked only after the WHERE clause is complete, so the ORDER BY text is appended
            ' last.
            CheckOrderBy(strOrderBy)
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dtReturn = New clsDtSex
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        ' Returns an empty table, not Nothing, when nothing matches.
        Return dtReturn

    End Function

    ''' <summary>
    ''' Table form of GetDataRow: every row with this exact code, in server order. The table is
    ''' empty when the code is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strfldSexCode As String) As clsDtSex

        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String

            ' Get data
            '---------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                   "FROM [Sex] " & _
                   "WHERE [fldSexCode] = @fldSexCode"

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    ' The parameter is built here from the single argument, so callers do not
                    ' supply SqlParameter objects.
                    cmDb.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dtReturn = New clsDtSex
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Exact-code lookup with a sort. The fixed WHERE clause is followed by the ORDER BY text from
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldSexCode As String) As clsDtSex

        Dim dtReturn As clsDtSex

        Try

            Dim sSQL As String

            ' Runs before the SQL text is built and before any connection is opened.
            CheckOrderBy(strOrderBy)

            ' Get data
            '---------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                   "FROM [Sex] " & _
                   "WHERE [fldSexCode] = @fldSexCode " & _
                   "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    cmDb.Parameters.AddWithValue("@fldSexCode", strfldSexCode)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dtReturn = New clsDtSex
                        daDta.Fill(dtReturn)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function


    ''' <summary>
    ''' Reads every row into a new clsDsSex instead of a bare table, for callers that work with the
    ''' dataset type.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsSex

        Dim dsReturn As clsDsSex

        Try

            Dim sSQL As String

            ' Get data
            '---------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    Using daDta As New SqlDataAdapter(cmDb)
                        ' Created only after the connection opens; the caller owns and disposes
                        ' it.
                        dsReturn = New clsDsSex
                        ' Naming the source table "Sex" makes the adapter map the rows to the
                        ' dataset's table of that name instead of a default-named table. If the
                        ' dataset has no such table, the adapter creates it.
                        daDta.Fill(dsReturn, "Sex")
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Dataset form of GetDataTableSort with no filter.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSex

        Dim dsReturn As clsDsSex

        Try

            Dim sSQL As String

            ' Runs before the SQL text is built and before any connection is opened.
            CheckOrderBy(strOrderBy)

            ' Get data
            '---------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex] " & _
                       "ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    Using daDta As New SqlDataAdapter(cmDb)
                        dsReturn = New clsDsSex
                        ' Filled into the table named "Sex", as in GetDataSet, so callers read the
                        ' result from the same table name.
                        daDta.Fill(dsReturn, "Sex")
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Dataset form of the equality-filtered GetDataTable. Every value, strings included, is
    ''' compared with "=", and an empty array reads all rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) As clsDsSex

        Dim dsReturn As clsDsSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Column name from the parameter name, with '@' stripped from both ends.
                slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If slCriteria.Count > 0 Then
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    ' The caller's parameters supply the values for the placeholders written into
                    ' the WHERE clause.
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dsReturn = New clsDsSex
                        daDta.Fill(dsReturn, "Sex")
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Dataset form of equality filtering plus sort. The WHERE clause is built before the ORDER BY
    ''' text is appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsSex

        Dim dsReturn As clsDsSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If slCriteria.Count > 0 Then
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If
            ' Checked only after the filter text is complete, so the ORDER BY clause ends up last.
            CheckOrderBy(strOrderBy)
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dsReturn = New clsDsSex
                        ' Rows land in the dataset table named "Sex".
                        daDta.Fill(dsReturn, "Sex")
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Dataset form of GetDataTableLike: string values are matched with LIKE, all other values with
    ''' "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsSex

        Dim dsReturn As clsDsSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen per parameter from the runtime type of its value.
                If TypeOf spParam.Value Is String Then
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slCriteria.Count > 0 Then
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dsReturn = New clsDsSex
                        ' Rows land in the dataset table named "Sex"; no match leaves that table
                        ' empty rather than returning Nothing.
                        daDta.Fill(dsReturn, "Sex")
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function
    ''' <summary>
    ''' Dataset form of GetDataTableLikeSort: pattern filter first, then the checked ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsSex

        Dim dsReturn As clsDsSex

        Try

            Dim sSQL As String
            Dim spParam As SqlParameter
            Dim slCriteria As New List(Of String)

            ' Build SELECT and WHERE clause SQL
            '----------------------------------

            sSQL = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                       "FROM [Sex]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so they may carry % or _ wildcards; other values use
                ' "=".
                If TypeOf spParam.Value Is String Then
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    slCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If slCriteria.Count > 0 Then
                sSQL &= " WHERE " & Join(slCriteria.ToArray, " AND ")
            End If
            ' Checked only after the filter is built, so a bad parameter name is reported before a
            ' bad order text.
            CheckOrderBy(strOrderBy)
            sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            '---------

            Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As SqlCommand = New SqlCommand(sSQL, cnDb)
                    cmDb.CommandTimeout = 30
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDta As New SqlDataAdapter(cmDb)
                        dsReturn = New clsDsSex
                        daDta.Fill(dsReturn, "Sex")
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Allow currently executing code to complete. Useful when having forms open and calling Response.Redirect.
            Throw
        Catch ex As Exception
            ' Every failure, from a bad parameter name through the order check to the query
            ' itself, ends here and is rethrown with the original as the inner exception.
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function



#End Region

End Class
