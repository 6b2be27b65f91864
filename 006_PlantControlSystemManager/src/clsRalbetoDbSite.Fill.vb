' Loads rows from the Site table into the table named "Site" of a DataSet the caller supplies,
' always selecting the same seven columns. Each overload builds one SELECT string, may add a WHERE
' clause and an ORDER BY built by OrderByTerm, and then runs it through a SqlDataAdapter with a
' 15-second command timeout. The overloads differ in three ways. They either open their own
' connection from Connection.RalbetoConnectionString or use the caller's connection, with or
' without its transaction. They filter on nothing, on a single SiteID, or on parameters whose
' names double as column names. In the Like variants, String-valued parameters match with LIKE
' instead of =. Every failure except a thread abort is rethrown as an ApplicationException with
' the same message prefix and the original as inner exception.
Partial Friend NotInheritable Class clsRalbetoDbSite

#Region "Fill"

    ''' <summary>
    ''' Opens a connection of its own, filters on the supplied parameters and appends the ORDER BY
    ''' from OrderByTerm. Each parameter's name, minus '@', is taken as a Site column name. A
    ''' parameter whose Value is a String is matched with LIKE so the caller can put wildcards in
    ''' it, and any other value is matched with =.
    ''' </summary>
    Friend Shared Sub FillLikeSort(
        ByVal dsDataSet As DataSet,
        ByVal strOrderBy As String,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        ' Holds one predicate per parameter. With an empty ParamArray it stays empty, no WHERE
        ' clause is written and every row of Site is loaded.
        Dim astrParamStrings As New Generic.List(Of String)

        ' The parameter-name check below sits inside this Try, so its ApplicationException is
        ' caught by the generic handler and wrapped a second time; callers see the check's text
        ' after the standard prefix.
        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                ' The name must start with '@' because it serves both as the placeholder in the
                ' SQL text and, once trimmed, as the column name. Trim strips '@' from both ends,
                ' so "@Name" yields column [Name]. A Nothing element in the array fails here with
                ' a NullReferenceException, which is wrapped like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice follows the runtime type of Value, not the column's type. A Value of
                ' Nothing or DBNull is not a String and falls to the = branch, and = against NULL
                ' matches no rows under the ANSI_NULLS setting SqlClient connections use by
                ' default.
                If TypeOf spParam.Value Is String Then
                    ' Example: @Name with Value "North%" becomes [Name] LIKE @Name. No wildcards
                    ' are added here, so a value without wildcard characters matches only equal
                    ' text.
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Example: @Enabled with Value True becomes [Enabled] = @Enabled.
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Predicates are joined with AND, so a row must satisfy all of them. The two examples
            ' above give " WHERE [Name] LIKE @Name AND [Enabled] = @Enabled", and the ORDER BY is
            ' appended after it because SQL requires WHERE first.
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' add order by clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create connection
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' open connection
                scConnection.Open()

                ' create command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' set command timeout
                    scCommand.CommandTimeout = 15

                    ' add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' create adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' fill data
                        sdaAdapter.Fill(dsDataSet, "Site")

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of Exception and rethrown unchanged so it is
            ' not converted into an ApplicationException. The order of the two Catch blocks
            ' matters, since the first matching one wins.
            Throw ' Just send this one through
        Catch ex As Exception
            ' Wraps every other failure, keeping the original as InnerException. This includes an
            ' unknown column derived from a parameter name, an unreachable server and the
            ' parameter-name check. The "clsRalbetoDbSite.Fill" prefix is the same in every
            ' overload of this file.
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the row whose SiteID equals intSiteID on a connection it opens and disposes itself. An
    ''' id with no matching row adds nothing to the table and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intSiteID As Integer)

        ' AddWithValue below infers an int SqlParameter from intSiteID, so the id is sent as a
        ' typed value rather than written into the SQL text.
        Dim strSQL As String

        ' A query that runs longer than the 15-second CommandTimeout fails with a SqlException,
        ' which the Catch below wraps like any other error.
        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID"

            ' create connection
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' open connection
                scConnection.Open()

                ' create command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' set command timeout
                    scCommand.CommandTimeout = 15

                    ' add parameters
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    ' create adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' fill data
                        sdaAdapter.Fill(dsDataSet, "Site")

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is, for the same reason as in FillLikeSort above.
            Throw ' Just send this one through
        Catch ex As Exception
            ' A failure to open the connection is raised inside the Using and reaches this handler
            ' too; the Using still disposes the connection before the wrapper propagates.
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as Fill by id, with strOrderBy appended as raw SQL after the WHERE clause. An empty
    ''' value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intSiteID As Integer)

        ' Here the filter is fixed to SiteID and the ORDER BY text follows the WHERE in a single
        ' concatenation. The id travels as the @SiteID parameter, while OrderByTerm's result
        ' becomes part of the statement text.
        Dim strSQL As String

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' create connection
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' open connection
                scConnection.Open()

                ' create command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' set command timeout
                    scCommand.CommandTimeout = 15

                    ' add parameters
                    scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                    ' create adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' fill data
                        sdaAdapter.Fill(dsDataSet, "Site")

                    End Using

                End Using

                ' close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            ' Errors from an ORDER BY term the server cannot resolve surface here, wrapped with
            ' the shared prefix.
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every Site row, unfiltered and unsorted, on a connection the caller owns and must
    ''' dispose. SqlDataAdapter.Fill opens the connection for the call if it is closed, closes it
    ''' again afterwards, and leaves an already open connection open. When that connection has a
    ''' pending local transaction, the overload taking the SqlTransaction is needed, because
    ''' SqlCommand refuses to execute there without it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        Dim strSQL As String

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            ' Only the command and adapter are disposed on failure; the caller's connection is not
            ' touched by this handler.
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row in the order given by OrderByTerm on the caller's connection. With no WHERE
    ''' clause, ORDER BY follows FROM [Site] directly.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        Dim strSQL As String

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Parameter filter on the caller's connection with exact matching only. Unlike FillLike, a
    ''' String value is also compared with =, so "North%" matches only that literal text.
    ''' </summary>
    Friend Shared Sub Fill(
        ByVal dsDataSet As DataSet,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                ' The trimmed name must be an existing Site column; otherwise the server rejects
                ' the statement and the error arrives wrapped by the Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Example: @SiteID = 5 and @Enabled = True give " WHERE [SiteID] = @SiteID AND
            ' [Enabled] = @Enabled". The same SqlParameter objects are then added to the command,
            ' so each placeholder gets its own value.
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exact-match parameter filter plus ORDER BY on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(
        ByVal dsDataSet As DataSet,
        ByVal strOrderBy As String,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values compare exactly here; FillLikeSort is the variant that switches
                ' them to LIKE.
                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Example: a single @Name = "Depot" and strOrderBy "Name" give "... FROM [Site] WHERE
            ' [Name] = @Name ORDER BY " followed by whatever OrderByTerm returns for "Name".
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' add order by clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter on the caller's connection without sorting; each parameter gets LIKE or = by
    ''' the same rule as FillLikeSort.
    ''' </summary>
    Friend Shared Sub FillLike(
        ByVal dsDataSet As DataSet,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Because only Value's type decides, a numeric column given a String value, such
                ' as @SiteID = "5", is compared with LIKE. Likewise, a String column given a
                ' non-String value is compared with =.
                If TypeOf spParam.Value Is String Then
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE and all rows, exactly as in the unfiltered Fill.
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter plus ORDER BY on the caller's connection. The parameter objects are added
    ''' only after the SQL text is complete, and every placeholder written into the WHERE clause has
    ''' a matching entry because both come from the same array.
    ''' </summary>
    Friend Shared Sub FillLikeSort(
        ByVal dsDataSet As DataSet,
        ByVal strOrderBy As String,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                ' Checked per parameter before any SQL runs, so a single bad name aborts the whole
                ' call with nothing loaded.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Example: @Name = "%Yard%" becomes [Name] LIKE @Name and matches names
                    ' containing "Yard" anywhere.
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE clause is completed before the ORDER BY line below appends to strSQL;
            ' reversing these steps would put ORDER BY ahead of WHERE and fail at the server.
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' add order by clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Single-site lookup on the caller's connection. Rows land in the DataSet's "Site" table,
    ''' created on first use. A later call on the same DataSet adds rows to that table instead of
    ''' replacing it, unless the table has a primary key, in which case rows with the same key are
    ''' refreshed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intSiteID As Integer)

        Dim strSQL As String

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID"

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads a single site by id with a verbatim ORDER BY on the caller's connection. An empty
    ''' strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intSiteID As Integer)

        ' The id is bound as @SiteID, and the ORDER BY follows the WHERE clause within the one
        ' literal; since the filter is fixed, no parameter list or LIKE decision is involved.
        Dim strSQL As String

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site] " & _
                "WHERE [SiteID] = @SiteID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddWithValue("@SiteID", intSiteID)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row as part of the caller's transaction, which must belong to scConnection.
    ''' Giving the transaction to the SqlCommand constructor lets the query run while that
    ''' transaction is pending. The read also sees changes the transaction has made but not yet
    ''' committed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Dim strSQL As String

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            ' Nothing here commits or rolls back; after a wrapped failure the caller decides what
            ' happens to the transaction.
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every row, sorted by the OrderByTerm result, within the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Dim strSQL As String

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exact-match parameter filter within the caller's transaction; String values are compared
    ''' with = here as well.
    ''' </summary>
    Friend Shared Sub Fill(
        ByVal dsDataSet As DataSet,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal stTransaction As SqlClient.SqlTransaction,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                ' The check runs before the command is created, so a bad name means no query is
                ' sent inside the transaction.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: @Enabled = False gives [Enabled] = @Enabled, loading only rows whose
                ' Enabled column equals that value.
                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exact-match parameter filter and ORDER BY within the caller's transaction. The SQL is
    ''' assembled in the same order as in the connection-only FillSort: columns, then WHERE, then
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(
        ByVal dsDataSet As DataSet,
        ByVal strOrderBy As String,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal stTransaction As SqlClient.SqlTransaction,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter list leaves just " ORDER BY ..." after FROM [Site], so all rows
            ' come back sorted.
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' add order by clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter within the caller's transaction, without sorting; String values get LIKE and
    ''' all others =.
    ''' </summary>
    Friend Shared Sub FillLike(
        ByVal dsDataSet As DataSet,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal stTransaction As SqlClient.SqlTransaction,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Predicates from LIKE and = parameters are joined with the same AND, so a row must
            ' pass every one of them.
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter plus ORDER BY within the caller's transaction; it combines every option found
    ''' in the other overloads.
    ''' </summary>
    Friend Shared Sub FillLikeSort(
        ByVal dsDataSet As DataSet,
        ByVal strOrderBy As String,
        ByVal scConnection As SqlClient.SqlConnection,
        ByVal stTransaction As SqlClient.SqlTransaction,
        ByVal ParamArray aspParams() As SqlClient.SqlParameter
    )

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter
        Dim astrParamStrings As New Generic.List(Of String)

        Try
            ' set select query
            strSQL = _
                "SELECT " & _
                "[SiteID], " & _
                "[Name], " & _
                "[SpotlessOrderUploadEndpoint], " & _
                "[SpotlessOrderUploadPassword], " & _
                "[WebOrderUploadEndpoint], " & _
                "[WebOrderUploadPassword], " & _
                "[Enabled] " & _
                "FROM [Site]"

            ' add each parameter to the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter is judged separately, so one call can mix LIKE and = predicates.
                If TypeOf spParam.Value Is String Then
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @Name = "%Yard%" and @Enabled = True give " WHERE [Name] LIKE @Name AND
            ' [Enabled] = @Enabled" before the ORDER BY is appended.
            If astrParamStrings.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", astrParamStrings.ToArray)

            ' add order by clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' set command timeout
                scCommand.CommandTimeout = 15

                ' add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' fill data
                    sdaAdapter.Fill(dsDataSet, "Site")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw ' Just send this one through
        Catch ex As Exception
            ' As in every overload here, the wrapped exception carries the original as
            ' InnerException, which is where the SQL error number or timeout detail can be found.
            Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
