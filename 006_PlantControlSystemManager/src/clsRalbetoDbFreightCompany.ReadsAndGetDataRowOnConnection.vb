' Reads rows of the FreightCompany table into the typed table, dataset and row classes of the
' partial class clsRalbetoDbFreightCompany, using one of three filters: none, a single
' FreightCompanyID, or a caller's list of SqlParameter objects whose names become column names in
' a generated WHERE clause. The sorted variants first pass the caller's ORDER BY text through
' IsValidFreightCompanyOrderBy and only then append it to the SQL, because that text can't be sent
' as a parameter. The table and dataset methods open and close their own connection from
' Connection.RalbetoConnectionString. The GetDataRow methods instead run on a connection the
' caller owns and return only the first row. Every method rethrows a thread abort unchanged and
' wraps any other failure in an ApplicationException that keeps the original as its inner
' exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbFreightCompany

#Region " SELECT Functions "

    ''' <summary>
    ''' Accepts a comma list of column references, each a bare word or a bracketed name, optionally
    ''' prefixed by one table or alias qualifier with a dot and optionally followed by ASC or DESC
    ''' in any case. For example "[FreightCompanyDescription] desc, FreightCompanyID" passes, while
    ''' "FreightCompanyID; DELETE" fails because the semicolon matches no part of the pattern.
    ''' Nothing becomes an empty string, and an empty string fails because at least one item is
    ''' required, so the sorted methods never accept a missing sort.
    ''' </summary>
    Private Shared Function IsValidFreightCompanyOrderBy(ByVal strOrderBy As String) As Boolean

        ' One sort item: an optional qualifier such as "f." or "[f].", then the column, then an
        ' optional direction; a bracketed name may hold any character except a closing bracket.
        Dim strItem As String = "(?:(?:\[[^\]]+\]|\w+)\.)?(?:\[[^\]]+\]|\w+)(?:\s+(?:ASC|DESC))?"

        ' The anchors ^ and $ force the whole string to be items separated by commas with optional
        ' whitespace, so no extra text can come before the first item or after the last.
        Return Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), _
                                                     "^\s*" & strItem & "(?:\s*,\s*" & strItem & ")*\s*$", _
                                                     Text.RegularExpressions.RegexOptions.IgnoreCase)

    End Function

#Region " GetDataTableSort Functions "

    ''' <summary>
    ''' Returns the rows for one FreightCompanyID as a typed DataTable, ordered by the validated
    ''' sort text; the table is empty when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intFreightCompanyID As Integer) As clsRalbetoDtFreightCompany

        Dim dtTable As clsRalbetoDtFreightCompany
        Dim strSql As String

        Try

            ' Validation runs before any SQL is built or any connection is opened, so a bad sort
            ' costs no database round trip; the ApplicationException thrown here is caught by the
            ' general handler below and wrapped again.
            If (Not IsValidFreightCompanyOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Only the sort text is concatenated into the SQL; the ID stays a parameter, so its
            ' value never becomes SQL text.
            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds; a query that runs longer fails with a
                    ' SqlException, which reaches the caller wrapped in an ApplicationException.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so the value is
                    ' sent as an int parameter.
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlDataAdapter(scCommand)

                        dtTable = New clsRalbetoDtFreightCompany()
                        ' Fill loads every returned row into the new typed table; with zero
                        ' matches the table is returned empty rather than as Nothing.
                        sdAdapter.Fill(dtTable)

                    End Using

                End Using

                ' On success the connection is closed here; on an error the End Using disposal
                ' still closes it, so it is released on both paths.
                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            ' A bare Throw passes a thread abort on unchanged, so the general handler below never
            ' wraps it.
            Throw

        Catch ex As Exception

            ' Any other failure, including the invalid-sort exception above, is rethrown with a
            ' prefixed message and with the original exception as InnerException for callers to
            ' inspect.
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        ' dtTable is always assigned when this line is reached, because every path that skips the
        ' Fill ends in a throw.
        Return dtTable

    End Function

#End Region

#Region " GetDataSet Functions "

    ''' <summary>
    ''' Loads the whole FreightCompany table into a new typed dataset, with no filter and in
    ''' whatever order the server returns the rows.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        ' Rows go into the dataset table named FreightCompany; Fill creates that
                        ' table if the dataset doesn't already define one with that name.
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Works like the unfiltered GetDataSet but adds a sort; the sort text is checked first, and an
    ''' invalid one throws before any connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim strSql As String

        Try

            If (Not IsValidFreightCompanyOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                ' The name serves as both the column and the placeholder, so a name without @
                ' would not match a SQL parameter; such a name is rejected before any SQL runs.
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim strips @ from both ends of the name, and the bracketed result is used as
                ' the column, so each parameter name must equal a real column name or the server
                ' rejects the query.
                astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' The conditions are joined with AND, so a row must match every parameter to be
            ' returned.
            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The same parameter objects named in the WHERE text are added here, so every
                    ' placeholder has a value, and those values never enter the SQL text.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataSet with a validated ORDER BY, which SQL requires to
    ''' come after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            ' The sort is checked after the WHERE text is built but still before any connection
            ' opens, so a bad sort never reaches the server.
            If (Not IsValidFreightCompanyOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' For example, @FreightCompanyActive with the sort "FreightCompanyDescription" gives
            ' SQL ending in "WHERE [FreightCompanyActive] = @FreightCompanyActive ORDER BY
            ' FreightCompanyDescription".
            strSql &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Works like GetDataSet with parameters, except that string values are matched with LIKE, so
    ''' the caller puts any wildcards in the value itself. For example, "%Express%" matches
    ''' descriptions containing Express, while a value without wildcards behaves much like equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value: a String gives LIKE, while
                ' numbers, Booleans, DBNull or Nothing give =.
                If (TypeOf spParam.Value Is String) Then
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Applies the pattern filter of GetDataSetLike and then a validated sort appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If (TypeOf spParam.Value Is String) Then
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            ' An invalid sort throws here, after the WHERE text is built but before any connection
            ' opens.
            If (Not IsValidFreightCompanyOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Loads the rows that have one FreightCompanyID into a typed dataset; when none match, the
    ''' FreightCompany table comes back empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intFreightCompanyID As Integer) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Looks up one ID and applies a validated sort, which only changes the result when more than
    ''' one row shares that ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intFreightCompanyID As Integer) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim strSql As String

        Try

            If (Not IsValidFreightCompanyOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

#End Region

#Region " GetRecord Functions "

    ''' <summary>
    ''' Runs the same query as GetDataSet by ID, so the returned dataset holds the matching rows,
    ''' possibly none; failures are reported under the GetRecord name.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intFreightCompanyID As Integer) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Applies an equality filter over the given parameters, as GetDataSet does; the dataset may
    ''' hold zero, one or several rows, since nothing limits the count.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Uses LIKE for string values and = for all others, as GetDataSetLike does, with errors
    ''' reported under the GetRecord name.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsFreightCompany

        Dim dsDataSet As clsRalbetoDsFreightCompany
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If (TypeOf spParam.Value Is String) Then
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlDataAdapter(scCommand)
                        dsDataSet = New clsRalbetoDsFreightCompany()
                        sdAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return dsDataSet

    End Function

#End Region

#Region " GetDataRow functions "

    ''' <summary>
    ''' Runs on the caller's connection and returns only the first row of the whole table, or
    ''' Nothing when the table is empty. No ORDER BY is sent, so the server decides which row comes
    ''' first. Fill opens the connection if it is closed and closes it again afterwards, and it
    ''' leaves an already open connection open, so the caller keeps ownership either way.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany

        Dim drData As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany = Nothing
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            ' The connection has no Using block here, because it belongs to the caller and must
            ' stay usable after this method returns.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
                        sdAdapter.Fill(dtTable)
                        ' Rows after the first are discarded, and an empty result leaves drData as
                        ' Nothing, which callers must check for.
                        If (dtTable.Rows.Count > 0) Then
                            drData = dtTable.Rows(0)
                        End If
                    End Using
                End Using

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Returns the first row matching the parameter filter, using the caller's connection. The
    ''' WHERE clause is built as in GetDataSet, so with no parameters the first row of the whole
    ''' table is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany

        Dim drData As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany = Nothing
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The connection is neither opened nor closed here, apart from what Fill does for
                ' a connection that is closed.
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
                        sdAdapter.Fill(dtTable)
                        If (dtTable.Rows.Count > 0) Then
                            drData = dtTable.Rows(0)
                        End If
                    End Using
                End Using

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Pattern variant of GetDataRow: string values use LIKE and other values use =, and only the
    ''' first matching row is returned, or Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany

        Dim drData As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany = Nothing
        Dim astrSqlWhere As New Generic.List(Of String)
        Dim spParam As SqlParameter
        Dim strSql As String

        Try

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A pattern such as "A%" can match many rows, but only the first of them reaches
                ' the caller.
                If (TypeOf spParam.Value Is String) Then
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrSqlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If (astrSqlWhere.Count > 0) Then
                strSql &= " WHERE " & String.Join(" AND ", astrSqlWhere.ToArray)
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
                        sdAdapter.Fill(dtTable)
                        If (dtTable.Rows.Count > 0) Then
                            drData = dtTable.Rows(0)
                        End If
                    End Using
                End Using

            End Using

        Catch ex2 As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & ex.Message, ex)

        End Try

        Return drData

    End Function

#End Region

#End Region

End Class
