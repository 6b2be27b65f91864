' Reads rows of the SystemIssues table from SQL Server into typed tables, data sets or single
' rows. Every public method selects the same eight columns, and may add a WHERE clause built from
' SqlParameter names and an ORDER BY list checked by OrderByClause. Most methods open their own
' connection from modGlobals.Connection.PcsConnectionString, fill through a SqlDataAdapter and
' return the result. The GetDataRow overloads run on a connection the caller passes in. Any
' failure other than a thread abort is rethrown as an ApplicationException whose message names the
' method, with the original exception kept as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSystemIssues
    ' Fill a SystemIssuesDataTable with the record that has the given ID,
    ' sorted by strOrderBy.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
             ByVal lngfldSystemIssuesID As Long) As clsDtSystemIssues
        ' OrderByClause runs inside this Try, so a bad sort term is wrapped in
        ' ApplicationException like a database error. The ID goes in as a parameter, and only the
        ' checked sort list is put into the SQL text.
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]" & _
                     " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                     " ORDER BY " & OrderByClause(strOrderBy)
            ' Each call opens and disposes its own connection, so these methods share no
            ' connection state between calls.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds. A query running longer than 30 seconds throws a
                    ' SqlException, which the handler below wraps.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the ID is sent
                    ' as a bigint.
                    scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dtSystemIssues As New clsDtSystemIssues()
                        ' Filling the typed table directly, with no table name, loads zero rows
                        ' when no record has this ID.
                        daAdapter.Fill(dtSystemIssues)
                        ' Returning from inside the Using blocks disposes the adapter, the command
                        ' and the connection as control leaves them. Disposing the connection
                        ' closes it.
                        Return dtSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so the general handler below does not wrap it in
            ' ApplicationException.
            Throw
        Catch ex As System.Exception
            ' The inner exception is kept, so the SqlException or ArgumentException detail reaches
            ' the caller through InnerException.
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort

    ' Builds the ORDER BY list from column names, each optionally
    ' qualified by a table name and followed by ASC or DESC.
    Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
        ' Each comma-separated term is checked on its own and rebuilt in bracketed form. The list
        ' then goes straight into SQL text, so only terms of this narrow shape can reach it.
        Dim astrTerms As New List(Of String)
        ' A Nothing argument fails here on Split. An empty string gives one empty term, and that
        ' term fails the match below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' The match is anchored at both ends, so the whole trimmed term must be an optional
            ' table qualifier with a dot, then one word-character column name, then an optional
            ' ASC or DESC after whitespace, in any case. Spaces inside names, functions,
            ' expressions and any other keyword are rejected. Brackets around either name are
            ' optional and are dropped from the captured value.
            Dim mTerm As Match = Regex.Match(strTerm.Trim(), "^(?:\[?(?<table>\w+)\]?\.)?\[?(?<column>\w+)\]?(?:\s+(?<direction>ASC|DESC))?$", RegexOptions.IgnoreCase)
            ' The first bad term stops the whole call. No partial ORDER BY is ever returned.
            If Not mTerm.Success Then Throw New ArgumentException("Invalid sort expression: " & strTerm.Trim(), "strOrderBy")
            ' The captured name is re-bracketed, so "fldSystemIssuesDate" and
            ' "[fldSystemIssuesDate]" both become "[fldSystemIssuesDate]".
            Dim strColumn As String = "[" & mTerm.Groups("column").Value & "]"
            ' For example, "t.fldSystemIssuesID" becomes "[t].[fldSystemIssuesID]".
            If mTerm.Groups("table").Success Then strColumn = "[" & mTerm.Groups("table").Value & "]." & strColumn
            ' The direction is upper-cased with the invariant culture, so "desc" becomes "DESC".
            ' With no direction, SQL Server sorts that term ascending.
            If mTerm.Groups("direction").Success Then strColumn &= " " & mTerm.Groups("direction").Value.ToUpperInvariant()
            astrTerms.Add(strColumn)
        Next
        ' Example: "t.fldSystemIssuesDate desc, [fldSystemIssuesID]" returns
        ' "[t].[fldSystemIssuesDate] DESC, [fldSystemIssuesID]".
        Return Join(astrTerms.ToArray, ", ")
    End Function 'OrderByClause

#Region "Fill DataSet"
    ' Returns a DataSet with SystemIssues rows. To be used if the table 
    ' is very small.
    Friend Shared Function GetDataSet() As clsDsSystemIssues
        ' There is no WHERE clause, so every row of the table is loaded into memory in one call.
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        ' Naming the table "SystemIssues" makes the adapter load into the data
                        ' set's table of that name, or create that table if the data set has none.
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' Returns all rows, like GetDataSet(), sorted by the list that OrderByClause checks and
    ''' rebuilds. A bad sort term is reported as ApplicationException with an ArgumentException
    ''' inside.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSystemIssues
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]" & _
                     " ORDER BY " & OrderByClause(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ' Returns a DataSet with SystemIssues rows that meet the parameters passed.
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues
        ' With no parameters, no WHERE clause is added and the result is the whole table, the same
        ' as GetDataSet().
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"

            ' Each parameter name, minus its '@', is used as the column name. So a parameter must
            ' be named after a column of SystemIssues, or SQL Server rejects the query.
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any connection is opened. The ApplicationException it
                ' throws is caught below and wrapped in a second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends. "@fldSystemIssuesStateID" with value 3 gives
                ' "[fldSystemIssuesStateID] = @fldSystemIssuesStateID". A DBNull value matches no
                ' rows under the default ANSI_NULLS setting, because "= NULL" is never true.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                ' Conditions are joined with AND, so two parameters give a WHERE in which both
                ' must hold.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If


            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command. Their
                    ' names already match the placeholders, because the WHERE text was built from
                    ' those same names.
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet
    ' Returns a DataSet with SystemIssues rows that meet the parameters passed.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues
        ' Filters like the ParamArray GetDataSet overload, then sorts.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE. Parameter names are checked before
            ' the sort list, so a bad name is reported first.
            strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ' Returns a DataSet with SystemIssues rows that meet the parameters passed. 
    ' If a parameter is a string the LIKE operator is used in the SQL statement.
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues
        ' With no parameters this returns the whole table. Otherwise each parameter adds one
        ' AND-joined condition, and its operator depends on the type of its Value.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value whose runtime type is String gets LIKE. A SqlString, a number, a
                ' date or DBNull still gets "=".
                If TypeOf spParam.Value Is String Then
                    ' The caller must put any wildcards into the value. "Sm%" for
                    ' @fldSystemIssuesRaisedBy matches values that start with "Sm". A string with
                    ' no wildcards acts almost like an equality test.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' For example, @fldSystemIssuesPriority with value 2 gives
                    ' "[fldSystemIssuesPriority] = @fldSystemIssuesPriority".
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetLike
    ' Returns a DataSet with SystemIssues rows that meet the parameters passed. 
    ' If a parameter is a string the LIKE operator is used in the SQL statement.
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
             ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues
        ' Combines the LIKE filtering of GetDataSetLike with the checked ORDER BY list.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort list is checked only after every parameter name has passed the '@' check.
            strSQL &= " ORDER BY " & OrderByClause(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetLikeSort


    ''' <summary>
    ''' Returns the rows whose ID equals the argument, in a data set. The table is empty when no
    ''' record has that ID.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldSystemIssuesID As Long) As clsDsSystemIssues
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]" & _
                     " WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is bound as a parameter and is never placed in the SQL text.
                    scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet
    ''' <summary>
    ''' Same ID filter as the Long GetDataSet overload, with ORDER BY appended after the WHERE.
    ''' Sorting changes nothing when the ID matches a single row.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
             ByVal lngfldSystemIssuesID As Long) As clsDsSystemIssues
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]" & _
                     " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
                     " ORDER BY " & OrderByClause(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataSet: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

#End Region

#Region "Fill a Record in a New DataSet"
    ' Fills a DataSet and returns a DataSet clsDsSystemIssues. The DataSet
    ' has only one Table: SystemIssues, with just one row. 
    Friend Shared Function GetRecord(ByVal lngfldSystemIssuesID As Long) As clsDsSystemIssues
        ' The SQL matches the Long GetDataSet overload, and only the error-message prefix differs.
        ' The data set holds one row only when exactly one record has the ID, and none when no
        ' record does.
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]" & _
                     " WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord

    ' Fills a DataSet and returns a DataSet clsDsSystemIssues. The DataSet
    ' has only one Table: SystemIssues. Search is made by the
    ' parameters passed.
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues
        ' Builds the same equality WHERE as the ParamArray GetDataSet overload. Nothing limits the
        ' row count, so a filter that is not unique returns every matching row.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"

            For Each spParam As SqlParameter In aspParams
                ' A name without '@' throws before any database work starts. It is then wrapped
                ' again by the handler below with the GetRecord prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord
    ' Fills a DataSet and returns a DataSet clsDsSystemIssues. The DataSet
    ' has only one Table: SystemIssues. Search is made by the
    ' parameters passed. If a parameter is a string the LIKE operator is used in 
    ' the SQL statement.
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssues
        ' The string-gets-LIKE rule matches GetDataSetLike, so a wildcard pattern can return many
        ' rows here.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice rests on the runtime type of Value and not on the parameter's
                ' SqlDbType, so a parameter whose Value is not a String still gets "=".
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Dim dsSystemIssues As New clsDsSystemIssues()
                        daAdapter.Fill(dsSystemIssues, "SystemIssues")
                        Return dsSystemIssues
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetRecord: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetRecordLike


#End Region

#Region "FillByDataRow"
    ' Fills a clsDrSystemIssues with values from a Data Base row
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrSystemIssues
        ' Setting Nothing first means the function returns Nothing when the table is empty and
        ' control falls out of the Using blocks.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"
            ' The caller's connection is neither opened nor disposed here. SqlDataAdapter.Fill
            ' opens it if it is closed and closes it again afterwards, and it leaves an open
            ' connection open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table holds every row of SystemIssues, but only one row is handed back.
                    Using dtSystemIssues As New clsDtSystemIssues()
                        daAdapter.Fill(dtSystemIssues)
                        ' There is no ORDER BY, so which row comes first is up to the server.
                        If dtSystemIssues.Rows.Count > 0 Then
                            ' The cast needs the typed table's rows to be clsDrSystemIssues.
                            ' Otherwise an InvalidCastException is raised, and the handler below
                            ' wraps it.
                            Return CType(dtSystemIssues.Rows(0), clsDrSystemIssues)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRow
    ' Fills a clsDrSystemIssues with values from a Data Base row
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssues
        ' Like the single-argument GetDataRow, but filtered by the parameters. It returns the
        ' first matching row, or Nothing when none match.
        GetDataRow = Nothing
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSystemIssuesID], " & _
                      "[fldSystemIssuesDate], " & _
                      "[fldSystemIssuesRaisedBy], " & _
                      "[fldSystemIssuesDescription], " & _
                      "[fldSystemIssuesStateID], " & _
                      "[fldSystemIssuesComments], " & _
                      "[fldSystemIssuesPriority], " & _
                      "[fldSystemIssuesCompleteDate] " & _
                     "FROM [SystemIssues]"

            ' The parameter rules are the same as in the ParamArray GetDataSet overload: each name
            ' needs a leading '@' and, minus that '@', must be a column name.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters are attached to a command on the caller's connection. The fill
                ' below runs on that connection, and the connection is not closed here unless Fill
                ' opened it itself.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtSystemIssues As New clsDtSystemIssues()
                        daAdapter.Fill(dtSystemIssues)
                        If dtSystemIssues.Rows.Count > 0 Then
                            ' When several rows match, only the first row the server returns comes
                            ' back. The others are discarded.
                            Return CType(dtSystemIssues.Rows(0), clsDrSystemIssues)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & ex.Message, ex)
        End Try
    End Function 'GetDataRow
#End Region
End Class 'clsDbSystemIssues
