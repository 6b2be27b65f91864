' Reads rows from the SQL Server table HideCompany into new typed DataTable or DataSet objects.
' Overloads add a WHERE filter built from caller-supplied SqlParameter names, with a LIKE variant
' for string values, a lookup by fldHideCompanyID, and an ORDER BY taken from a caller's sort
' string. Each query method builds one fixed column list and appends its filter and sort text. It
' then opens its own connection from Connection.PcsConnectionString, runs the command with a
' 30-second timeout and fills a fresh result object through a SqlDataAdapter. The four sort
' methods pass the sort string through CheckOrderBy, and OrderByTerm supplies the text placed
' after ORDER BY. Apart from the connection string no state is shared between calls, and any
' failure other than a thread abort reaches the caller as an ApplicationException wrapping the
' original error.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

    ''' <summary>
    ''' Retrieves data from the "HideCompany" table.
    ''' </summary>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTable() As clsDtHideCompany

        ' dt is declared outside the Try so the Return after End Try can see it. It is assigned
        ' only inside the innermost Using, and every path that skips that assignment throws, so
        ' the Return never runs without a filled table.
        Dim dt As clsDtHideCompany

        ' Everything from building the SQL to Fill sits in one Try, so connection, timeout and SQL
        ' errors all reach the same two Catch clauses below.
        Try

            ' The columns are named one by one rather than with SELECT *, so the result's columns
            ' and order stay fixed even if the table gains others, and Fill maps them by name onto
            ' the typed table. The same list is repeated in every query of this file, so adding or
            ' renaming a column means editing each copy.
            Dim GetDataTableSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"

            ' A new connection per call. End Using releases it even when an exception escapes, so
            ' no connection outlives the method.
            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Opened before Fill, so the adapter finds it already open and leaves it open;
                ' closing is left to the Close below and to End Using.
                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableSQL, clsConnection)

                    ' The value is in seconds. A query that runs longer raises a SqlException,
                    ' which the general Catch below wraps.
                    clsCommand.CommandTimeout = 30

                    ' The adapter takes this command as its select command, so Fill executes
                    ' exactly the SQL text and timeout set above.
                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        ' A fresh table per call, so no rows carry over from earlier calls. When
                        ' nothing matches, the caller gets this empty table rather than Nothing.
                        dt = New clsDtHideCompany()

                        ' Fill adds one row to dt for each result row; the row count it returns is
                        ' not used.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                ' Reached only when Fill succeeded. If anything above throws, End Using still
                ' closes the connection.
                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' This Catch comes before the general one because VB tests Catch clauses top to
            ' bottom. A thread abort is therefore rethrown unchanged, with its stack intact,
            ' instead of being wrapped as an ApplicationException.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException and its message is appended. A
            ' command timeout, for example, surfaces as the table-level prefix followed by the
            ' SqlException's own text.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        ' No ORDER BY was sent, so the rows arrive in whatever order SQL Server returns them.
        Return dt

    End Function

    ''' <summary>
    ''' Retrieves data from the "HideCompany" table sorted according to given sort critera.
    ''' </summary>
    ''' <param name="strOrderBy">The sort criteria.</param>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtHideCompany

        ' As in the unsorted overload, dt is filled only inside the Using blocks and read after
        ' End Try.
        Dim dt As clsDtHideCompany

        Try

            ' Validation runs before the SQL is built or a connection opened, so a rejected sort
            ' string costs no round trip. For example, "fldHideCompanyName(1)" fails at the "(".
            ' The resulting ApplicationException is caught below and wrapped in the table-level
            ' message.
            CheckOrderBy(strOrderBy)

            ' A Nothing or empty sort string passes CheckOrderBy.
            Dim GetDataTableSortSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' Connection handling matches the unsorted overload: one connection per call, opened
            ' before Fill and released by End Using on any exit.
            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableSortSQL, clsConnection)

                    ' Sorting can lengthen the query; past this many seconds the command fails
                    ' with a SqlException that the general Catch wraps.
                    clsCommand.CommandTimeout = 30

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        dt = New clsDtHideCompany()

                        ' The typed table receives the rows in the order produced by the ORDER BY
                        ' clause appended to the SQL.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                ' Runs only on success; on failure the Using block closes the connection instead.
                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is passed on untouched rather than wrapped.
            Throw

        Catch ex As Exception

            ' A rejected sort string also arrives here, so the caller sees an ApplicationException
            ' nested inside another, with the CheckOrderBy message in the middle of the outer
            ' message.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        ' The rows are in the order given by the ORDER BY text.
        Return dt

    End Function

    ''' <summary>
    ''' Retrieves data from the "HideCompany" table according to given filter parameters.
    ''' </summary>
    ''' <param name="aspParams">
    ''' Any number of <see cref="SqlParameter">SqlParameter</see> objects, separated by commas, or an
    ''' array of <see cref="SqlParameter">SqlParameter</see> objects. The parameters should be named
    ''' after corresponding columns in the table with an "@" prefix, for example "@fldHideCompanyID".
    ''' All parameters will be combined with the "AND" operator in the WHERE clause of the SQL SELECT statement.
    ''' </param>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtHideCompany

        ' Declared outside the Try and assigned only after the WHERE text and parameters are in
        ' place.
        Dim dt As clsDtHideCompany

        ' The parameter-name checks below sit inside this Try, so their exceptions are wrapped
        ' like database errors.
        Try

            ' The base query ends at FROM [HideCompany] with no trailing space, so the WHERE text
            ' appended below supplies its own leading space.
            Dim GetDataTableSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"

            ' Holds one "column = placeholder" condition per parameter, in the order the caller
            ' passed them.
            Dim alstrWhere As New List(Of String)

            ' Called with no arguments, the ParamArray is an empty array, the loop does not run
            ' and the query returns the whole table.
            For Each sp As SqlParameter In aspParams

                ' The column name is derived from the parameter name, so a name must carry the
                ' leading "@" to serve both as a placeholder and, once stripped, as a column. A
                ' name without it is rejected before any connection opens.
                If Not sp.ParameterName.StartsWith("@") Then

                    ' This throw is inside the Try, so the caller receives it wrapped. For a
                    ' parameter named "fldHideCompanyCode", the outer message is the table-level
                    ' prefix followed by "Parameter name missing leading '@'. Parameter:
                    ' fldHideCompanyCode".
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                End If

                ' Trim strips "@" from both ends of the name, so "@fldHideCompanyCode" becomes
                ' "[fldHideCompanyCode] = @fldHideCompanyCode". The value travels only as a
                ' parameter and is never written into the SQL text. A name that matches no column
                ' makes SQL Server report an invalid column when Fill runs.
                alstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

            Next

            ' Without this guard an empty list would leave a bare " WHERE " and invalid SQL.
            If (alstrWhere.Count > 0) Then

                ' Parameters @fldHideCompanyCity and @fldHideCompanyActive give " WHERE
                ' [fldHideCompanyCity] = @fldHideCompanyCity AND [fldHideCompanyActive] =
                ' @fldHideCompanyActive", so a row must satisfy every condition to be returned.
                GetDataTableSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")

            End If

            ' The connection is opened only after the whole SQL text and its checks are complete.
            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableSQL, clsConnection)

                    ' In seconds; exceeding it raises a SqlException that is wrapped below.
                    clsCommand.CommandTimeout = 30

                    ' The caller's own SqlParameter objects are attached to supply the values for
                    ' the placeholders written above. A SqlParameter already held by another
                    ' command's parameter collection is rejected here with an ArgumentException.
                    clsCommand.Parameters.AddRange(aspParams)

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        dt = New clsDtHideCompany()

                        ' Each placeholder in the WHERE text is resolved from the parameter of the
                        ' same name added above.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                ' Reached only after a successful Fill; End Using covers the failure path.
                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts bypass the wrapping below.
            Throw

        Catch ex As Exception

            ' Missing-"@" errors, unknown columns and type mismatches all reach the caller through
            ' this one wrapper, with the original kept as InnerException.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        ' No ORDER BY is sent, so row order is not specified.
        Return dt

    End Function

    ''' <summary>
    ''' Retrieves data from the "HideCompany" table according to given filter parameters sorted according to given sort critera.
    ''' </summary>
    ''' <param name="strOrderBy">The sort criteria.</param>
    ''' <param name="aspParams">
    ''' Any number of <see cref="SqlParameter">SqlParameter</see> objects, separated by commas, or an
    ''' array of <see cref="SqlParameter">SqlParameter</see> objects. The parameters should be named
    ''' after corresponding columns in the table with an "@" prefix, for example "@fldHideCompanyID".
    ''' All parameters will be combined with the "AND" operator in the WHERE clause of the SQL SELECT statement.
    ''' </param>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtHideCompany

        ' Assigned only inside the Using blocks after both the WHERE and ORDER BY text are built.
        Dim dt As clsDtHideCompany

        ' Both the parameter-name checks and the sort check run inside this Try, so either failure
        ' arrives wrapped.
        Try

            ' Ends without a trailing space; the WHERE and ORDER BY pieces below each start with
            ' their own space.
            Dim GetDataTableSortSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"

            ' The WHERE conditions are built exactly as in the filtered GetDataTable overload: one
            ' equality per parameter, joined with AND.
            Dim alstrWhere As New List(Of String)

            ' With an empty ParamArray no conditions are built, and the query becomes a plain
            ' sorted read of the whole table.
            For Each sp As SqlParameter In aspParams

                ' The "@" check runs before the sort check, so a bad parameter name is reported
                ' even if the sort string is also invalid.
                If Not sp.ParameterName.StartsWith("@") Then

                    ' Wrapped by the general Catch below, like every other error in this method.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                End If

                ' Example: "@fldHideCompanyState" yields "[fldHideCompanyState] =
                ' @fldHideCompanyState".
                alstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

            Next

            ' An empty list adds no WHERE, keeping the SQL valid.
            If (alstrWhere.Count > 0) Then

                ' Appended before ORDER BY, because SQL requires the WHERE clause to come first.
                GetDataTableSortSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")

            End If

            ' Unlike the single-argument sort overload, this check runs after the WHERE loop, so
            ' an invalid sort string is found only once every parameter name has passed.
            CheckOrderBy(strOrderBy)

            ' With strOrderBy "fldHideCompanyName" and one @fldHideCompanyActive parameter, the
            ' SQL ends "WHERE [fldHideCompanyActive] = @fldHideCompanyActive ORDER BY " followed
            ' by OrderByTerm's text for that string.
            GetDataTableSortSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableSortSQL, clsConnection)

                    clsCommand.CommandTimeout = 30

                    ' Supplies the values for the WHERE placeholders; the ORDER BY text needs no
                    ' parameters.
                    clsCommand.Parameters.AddRange(aspParams)

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        dt = New clsDtHideCompany()

                        ' Rows arrive filtered by the WHERE conditions and ordered by the ORDER BY
                        ' text.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wraps both the validation errors raised above and any database error, keeping the
            ' original as InnerException.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Retrieves data from the "HideCompany" table according to given filter parameters.
    ''' </summary>
    ''' <param name="aspParams">
    ''' Any number of <see cref="SqlParameter">SqlParameter</see> objects, separated by commas, or an
    ''' array of <see cref="SqlParameter">SqlParameter</see> objects. The parameters should be named
    ''' after corresponding columns in the table with an "@" prefix, for example "@fldHideCompanyID".
    ''' The filter parameters will be combined with the "LIKE" operator if they contain string data,
    ''' or with the "=" operator if they contain numeric, Boolean, DateTime or other non-string data.
    ''' All parameters will be combined with the "AND" operator in the WHERE clause of the SQL SELECT statement.
    ''' </param>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtHideCompany

        ' Declared outside the Try for use by the Return below.
        Dim dt As clsDtHideCompany

        Try

            ' Same fixed column list as the other queries; the WHERE built below chooses LIKE or
            ' "=" for each condition.
            Dim GetDataTableLikeSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"

            ' Each entry is either a LIKE or an equality condition, in parameter order.
            Dim alstrWhere As New List(Of String)

            ' With no arguments the loop does not run and the whole table is returned.
            For Each sp As SqlParameter In aspParams

                ' The "@" requirement is the same as in the equality-only overloads.
                If Not sp.ParameterName.StartsWith("@") Then

                    ' Wrapped by the general Catch, so the caller sees it inside the table-level
                    ' ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                End If

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType: a String value gets LIKE, while numbers, Booleans, dates, DBNull and
                ' Nothing get "=".
                If TypeOf sp.Value Is String Then

                    ' No wildcards are added, so the caller's value decides the match. "Smi%" for
                    ' @fldHideCompanyName matches names that begin with "Smi", while a value with
                    ' no % or _ behaves like an equality test. An underscore inside a plain value
                    ' still acts as a single-character wildcard.
                    alstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)

                Else

                    ' For a Boolean @fldHideCompanyActive this gives "[fldHideCompanyActive] =
                    ' @fldHideCompanyActive".
                    alstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

                End If

            Next

            ' Prevents a bare WHERE when no parameters were passed.
            If (alstrWhere.Count > 0) Then

                ' LIKE and "=" conditions can be mixed in one clause; all of them must hold for a
                ' row to be returned.
                GetDataTableLikeSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")

            End If

            ' The connection is opened only once the SQL text is complete.
            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableLikeSQL, clsConnection)

                    clsCommand.CommandTimeout = 30

                    ' String parameters are sent as values and compared with LIKE on the server,
                    ' so any % or _ in them works there as a wildcard.
                    clsCommand.Parameters.AddRange(aspParams)

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        dt = New clsDtHideCompany()

                        ' Rows come back unsorted, matching all the LIKE and "=" conditions.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Any error, including a missing "@", reaches the caller wrapped with the original as
            ' InnerException.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Retrieves data from the "HideCompany" table according to given filter parameters sorted according to given sort critera.
    ''' </summary>
    ''' <param name="strOrderBy">The sort criteria.</param>
    ''' <param name="aspParams">
    ''' Any number of <see cref="SqlParameter">SqlParameter</see> objects, separated by commas, or an
    ''' array of <see cref="SqlParameter">SqlParameter</see> objects. The parameters should be named
    ''' after corresponding columns in the table with an "@" prefix, for example "@fldHideCompanyID".
    ''' The filter parameters will be combined with the "LIKE" operator if they contain string data,
    ''' or with the "=" operator if they contain numeric, Boolean, DateTime or other non-string data.
    ''' All parameters will be combined with the "AND" operator in the WHERE clause of the SQL SELECT statement.
    ''' </param>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtHideCompany

        ' Assigned only after the filter and sort text are both built.
        Dim dt As clsDtHideCompany

        ' The name checks and the sort check run inside this Try, so either failure is wrapped.
        Try

            ' Base query without a trailing space; the appended clauses supply their own.
            Dim GetDataTableLikeSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"

            ' Conditions are built the same way as in GetDataTableLike.
            Dim alstrWhere As New List(Of String)

            ' An empty ParamArray leaves the list empty, giving a sorted read of the whole table.
            For Each sp As SqlParameter In aspParams

                ' Rejected before any connection opens; the exception is wrapped below.
                If Not sp.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                End If

                ' The runtime type of Value picks the operator, so a number passed as a String,
                ' e.g. "42" for a numeric column, would be compared with LIKE.
                If TypeOf sp.Value Is String Then

                    ' The caller supplies any wildcards, e.g. "%Street%" for
                    ' @fldHideCompanyAddress matches addresses containing "Street".
                    alstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)

                Else

                    ' Used for non-string values, including DBNull and Nothing.
                    alstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)

                End If

            Next

            ' Without this guard an empty list would leave a bare WHERE.
            If (alstrWhere.Count > 0) Then

                ' The WHERE clause must precede the ORDER BY appended below.
                GetDataTableLikeSQL &= " WHERE " & Join(alstrWhere.ToArray(), " AND ")

            End If

            ' Validated only after the WHERE text is built, so parameter-name errors are reported
            ' first.
            CheckOrderBy(strOrderBy)

            ' The sort text is appended last, after any WHERE clause.
            GetDataTableLikeSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableLikeSQL, clsConnection)

                    clsCommand.CommandTimeout = 30

                    ' Supplies the values for the LIKE and "=" placeholders.
                    clsCommand.Parameters.AddRange(aspParams)

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        dt = New clsDtHideCompany()

                        ' Rows are filtered by the mixed conditions and ordered by the ORDER BY
                        ' text.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Both validation and database errors are wrapped here, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Retrieves a row from the "HideCompany" table corresponding to a given "HideCompanyID" value.
    ''' </summary>
    ''' <param name="lngfldHideCompanyID">
    ''' A <see cref="Long">Long</see> value containing the "fldHideCompanyID" value to retrieve the data for.
    ''' </param>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal lngfldHideCompanyID As Long) As clsDtHideCompany

        ' Declared outside the Try and assigned inside the Using blocks.
        Dim dt As clsDtHideCompany

        Try

            ' The placeholder @fldHideCompanyID is fixed in the SQL text, so the command needs
            ' only the one parameter added below.
            Dim GetDataTableSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany] " & _
                "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableSQL, clsConnection)

                    clsCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type (BigInt) from the Long argument, and the ID
                    ' is never concatenated into the SQL. The result holds the rows whose
                    ' fldHideCompanyID equals the value, or is empty when none does.
                    clsCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        dt = New clsDtHideCompany()

                        ' Zero rows leave dt empty rather than Nothing, so callers check the row
                        ' count to detect a missing ID.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' A connection or query failure is wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Retrieves a row from the "HideCompany" table corresponding to a given "HideCompanyID" value, sorted according to given sort critera.
    ''' </summary>
    ''' <param name="strOrderBy">The sort criteria.</param>
    ''' <param name="lngfldHideCompanyID">
    ''' A <see cref="Long">Long</see> value containing the "fldHideCompanyID" value to retrieve the data for.
    ''' </param>
    ''' <returns>The retrieved data as a typed DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldHideCompanyID As Long) As clsDtHideCompany

        ' Assigned only inside the Using blocks.
        Dim dt As clsDtHideCompany

        Try

            ' Checked before the SQL is built, so a rejected sort string fails before any
            ' connection opens.
            CheckOrderBy(strOrderBy)

            ' The WHERE and ORDER BY are both written into this one expression, so the ORDER BY
            ' always follows the ID condition.
            Dim GetDataTableSortSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany] " & _
                "WHERE [fldHideCompanyID] = @fldHideCompanyID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataTableSortSQL, clsConnection)

                    clsCommand.CommandTimeout = 30

                    ' The single placeholder is bound from the Long argument; the sort text uses
                    ' no parameters.
                    clsCommand.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        dt = New clsDtHideCompany()

                        ' The matching rows are returned in the order set by the ORDER BY text,
                        ' and the table is empty when no row has that ID.
                        daHideCompany.Fill(dt)

                    End Using

                End Using

                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Errors raised by CheckOrderBy are wrapped here together with database errors.
            Throw New ApplicationException("clsDbHideCompany.GetDataTable: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Retrieves data from the "HideCompany" table.
    ''' </summary>
    ''' <returns>The retrieved data as a typed DataSet.</returns>
    Friend Shared Function GetDataSet() As clsDsHideCompany

        ' Declared outside the Try so the Return below can read it.
        Dim ds As clsDsHideCompany

        Try

            ' The same column list as the DataTable queries, so a DataTable from this class and
            ' this dataset's HideCompany table carry the same columns.
            Dim GetDataSetSQL As String = "SELECT [fldHideCompanyID], " & _
                "[fldHideCompanyCode], " & _
                "[fldHideCompanyName], " & _
                "[fldHideCompanyAddress], " & _
                "[fldHideCompanyCity], " & _
                "[fldHideCompanyState], " & _
                "[fldHideCompanyPostcode], " & _
                "[fldHideCompanyTel], " & _
                "[fldHideCompanyFax], " & _
                "[fldHideCompanyEmail], " & _
                "[fldHideCompanyWeb], " & _
                "[fldHideCompanyABN], " & _
                "[fldHideCompanyContact1], " & _
                "[fldHideCompanyContact2], " & _
                "[fldHideCompanyActive], " & _
                "[fldHideCompanyWeight1Min], " & _
                "[fldHideCompanyWeight1Price], " & _
                "[fldHideCompanyWeight2Min], " & _
                "[fldHideCompanyWeight2Max], " & _
                "[fldHideCompanyWeight2Price], " & _
                "[fldHideCompanyWeight3Min], " & _
                "[fldHideCompanyWeight3Max], " & _
                "[fldHideCompanyWeight3Price], " & _
                "[fldHideCompanyWeight4Min], " & _
                "[fldHideCompanyWeight4Max], " & _
                "[fldHideCompanyWeight4Price], " & _
                "[fldHideCompanyWeight5Min], " & _
                "[fldHideCompanyWeight5Max], " & _
                "[fldHideCompanyWeight5Price], " & _
                "[fldHideCompanyWeight6Min], " & _
                "[fldHideCompanyWeight6Max], " & _
                "[fldHideCompanyWeight6Price], " & _
                "[fldHideCompanyWeight7Min], " & _
                "[fldHideCompanyWeight7Max], " & _
                "[fldHideCompanyWeight7Price], " & _
                "[fldHideCompanyWeight8Min], " & _
                "[fldHideCompanyWeight8Max], " & _
                "[fldHideCompanyWeight8Price], " & _
                "[fldHideCompanyWeight9Min], " & _
                "[fldHideCompanyWeight9Max], " & _
                "[fldHideCompanyWeight9Price], " & _
                "[fldHideCompanyWeight10Min], " & _
                "[fldHideCompanyWeight10Price] " & _
                "FROM [HideCompany]"

            Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

                clsConnection.Open()

                Using clsCommand As New SqlCommand(GetDataSetSQL, clsConnection)

                    clsCommand.CommandTimeout = 30

                    Using daHideCompany As New SqlDataAdapter(clsCommand)

                        ' A new dataset per call, so rows from earlier calls are not merged in.
                        ds = New clsDsHideCompany()

                        ' Rows go into the dataset table named "HideCompany". If the dataset
                        ' already has a table by that name it is filled; otherwise the adapter
                        ' creates one with that name.
                        daHideCompany.Fill(ds, "HideCompany")

                    End Using

                End Using

                clsConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The GetDataSet prefix tells this failure apart from the DataTable methods; the
            ' original exception is kept as InnerException.
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)

        End Try

        ' The dataset is returned with its HideCompany table holding all rows, unsorted.
        Return ds

    End Function

    ''' <summary>
    ''' Rejects sort criteria that contain anything other than column names, brackets, commas, periods and spaces.
    ''' </summary>
    ''' <param name="strOrderBy">The sort criteria.</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Nothing passes without error. An empty string also passes, because the loop below runs
        ' zero times. In both cases the rows are left unsorted.
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"

        ' Each character is tested before the pattern check.
        ' "fldHideCompanyCode,fldHideCompanyName DESC" passes this loop, while
        ' "fldHideCompanyName(1)" fails at the "(".
        For Each ch As Char In strOrderBy

            ' Char.IsLetterOrDigit accepts Unicode letters and digits, not only ASCII ones. The
            ' other allowed characters are underscore, both square brackets, comma, space and
            ' period, so quotes, semicolons, dashes and parentheses are all rejected.
            If Not (Char.IsLetterOrDigit(ch) OrElse "_[], .".IndexOf(ch) >= 0) Then

                ' The whole string is echoed in the message, and the calling method's Catch wraps
                ' this exception again.
                Throw New ApplicationException("Invalid sort criteria: " & strOrderBy)

            End If

        Next

        ' The string must also be a comma-separated list of column names, each optionally followed
        ' by ASC or DESC, so no further word can follow a name.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Reached only when every character passed the loop but the string as a whole does not
            ' match SortListOrBlankPattern.
            Throw New ApplicationException("Invalid sort criteria: " & strOrderBy)
        End If

        ' For a string that passed both checks, the result is OrderByTerm's text for it; Nothing
        ' already returned "(SELECT NULL)" above.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
