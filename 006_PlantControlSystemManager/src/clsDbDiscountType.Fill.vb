' Loads rows of the DiscountType table into the table named "DiscountType" in a caller's DataSet,
' through shared overloads that differ only in how the SELECT is filtered, sorted and run. Each
' overload starts from the same four-column SELECT. It may add a WHERE clause: a single ID,
' caller-supplied SqlParameters matched by equality, or LIKE for string values. It may then add an
' ORDER BY tail from OrderByTerm, and finally hands a SqlCommand to a SqlDataAdapter. Overloads
' without a connection argument open and close their own connection from
' Connection.PcsConnectionString; the rest run on the caller's connection, and optionally its
' transaction, and leave its lifetime to the caller. Failures other than thread aborts come back
' as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDiscountType

#Region " Public Methods (Reading) "

#Region " Fill "

    ''' <summary>
    ''' Loads every row, unfiltered and in whatever order the server returns them.
    ''' SqlDataAdapter.Fill adds rows to an existing "DiscountType" table in dsDataSet rather than
    ''' replacing it. A caller that reloads into the same DataSet without clearing that table first
    ''' gets the rows again, unless the table has a primary key the adapter can match on.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            ' The connection is created and disposed inside this call, so nothing stays open
            ' between calls, and the Using block also closes it if Fill throws.
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    ' 30 seconds, the same value SqlCommand uses by default; every overload sets
                    ' it separately, so changing the timeout means editing each one.
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' If dsDataSet has no "DiscountType" table yet, Fill creates it with the
                        ' four selected columns, named exactly as in the SELECT list.
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                ' Dispose at End Using would close the connection as well; this explicit Close
                ' only runs on the success path.
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            ' ThreadAbortException is caught first and rethrown as is, so it is never wrapped; the
            ' general handler must stay after it or it would take that exception too. Any other
            ' failure, such as a failed Open or a SQL error, is wrapped with the table name and
            ' original message, the original kept as InnerException. Every overload uses the same
            ' "clsDbDiscountType.Fill" prefix, so the message alone does not tell which overload
            ' failed.
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the unfiltered Fill, but the statement ends with " ORDER BY " followed by whatever
    ''' OrderByTerm returns for strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' strOrderBy is appended verbatim as SQL text, so it must be a complete ORDER BY
            ' expression such as "[fldDiscountTypePercentage] DESC".
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] ORDER BY " & OrderByTerm(strOrderBy)
            ' From here on the body matches the unfiltered Fill; only the SQL text differs.
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by caller-supplied parameters, one equality test per parameter, combined with AND.
    ''' Each parameter name must be "@" followed by a DiscountType column name, because the name
    ''' serves both as the column and as the placeholder. Passing no parameters gives the same
    ''' unfiltered query as Fill(dsDataSet).
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            ' Example: "@fldDiscountTypeActive" = True and "@fldDiscountTypeID" = 5 yield "...
            ' WHERE [fldDiscountTypeActive] = @fldDiscountTypeActive AND [fldDiscountTypeID] =
            ' @fldDiscountTypeID".
            For Each spParam As SqlParameter In aspParams
                ' A name without the leading "@" is rejected before any connection is opened; this
                ' ApplicationException is then caught by the general handler below and wrapped
                ' again, so callers find it as the InnerException.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes "@" from both ends, so "@fldDiscountTypeID" becomes the column
                ' "[fldDiscountTypeID]" while the untrimmed name stays as the placeholder. The
                ' name goes into the SQL text itself, so it must be an exact column name; any
                ' other name reaches the server as an unknown column and fails there.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray the list stays empty and no WHERE is added, so every row is
            ' returned.
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    cmCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, and a SqlParameter can
                    ' belong to only one SqlParameterCollection at a time. Their values and types
                    ' are what the server compares each column against.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the parameter filter of Fill(dsDataSet, aspParams) with an ORDER BY tail; the same
    ''' "@" name rules and AND joining apply.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' Appended after the WHERE step so the statement reads SELECT ... WHERE ... ORDER BY
            ' ..., the order SQL requires; with no parameters it follows the FROM clause directly.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    cmCommand.CommandTimeout = 30
                    ' The parameters are added after the SQL text is complete; only their names
                    ' appear in the text, while their values travel separately.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameter overload of Fill, but string-valued parameters are compared with LIKE, so
    ''' the caller puts any wildcards into the value. Other values, such as a Boolean for the active
    ''' flag, still use equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice rests on the runtime type of Value. "%disc%" as a String gives
                ' "[fldDiscountTypeDescription] LIKE @fldDiscountTypeDescription", matching any
                ' description containing "disc", while a string without % or _ behaves like
                ' equality. Nothing and DBNull are not String, so they take the equality branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value here yields "= @name", which under SQL Server's default
                    ' ANSI_NULLS setting matches no rows.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same LIKE-or-equality filter as FillLike, followed by the ORDER BY tail from OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' Added only after all conditions are joined, so LIKE and equality terms all sit
            ' inside the WHERE clause ahead of the sort.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldDiscountTypeID equals the given value, using a fixed WHERE clause
    ''' rather than the ParamArray builder. If no row matches, no rows are added and no error is
    ''' raised.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldDiscountTypeID As Int64)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, so the value is
                    ' sent as bigint.
                    cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ID-filtered load with ordering; the OrderByTerm result follows the fixed WHERE clause in one
    ''' string.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldDiscountTypeID As Int64)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID ORDER BY " & OrderByTerm(strOrderBy)
            Using cnPcsConnection As New SqlConnection(Connection.PcsConnectionString)
                cnPcsConnection.Open()
                Using cmCommand As New SqlCommand(strSqlCommand, cnPcsConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "DiscountType")
                    End Using
                End Using
                cnPcsConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns and never opens, closes or disposes it.
    ''' SqlDataAdapter.Fill opens a closed connection for the fill and closes it afterwards, but
    ''' leaves an already open one open, so either state works.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            ' Only the command and adapter are disposed here; scConnection stays usable for the
            ' caller's next call.
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of FillSort; connection handling as in the caller-connection Fill
    ''' above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the parameter-filtered Fill. The "@" name check runs before the
    ''' command is created, so a bad name never touches scConnection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                ' The parameters join this command's collection; because the command is built per
                ' call, the SQL text and parameter set always match.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of the parameter-filtered FillSort: equality filter joined with AND,
    ''' then ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' Added last, after the WHERE clause, exactly as in the connection-owning version.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of FillLike: String values use LIKE, everything else, including
    ''' Nothing and DBNull, uses equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-connection form of FillLikeSort; filter rules as in FillLike, ordering from
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build WHERE clause from parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Single-ID load on the caller's connection. If scConnection has a pending local transaction,
    ''' SqlClient refuses to run a command whose Transaction is not set; only the overloads taking a
    ''' SqlTransaction set it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldDiscountTypeID As Int64)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                ' Same bigint parameter as the connection-owning ID overload; the name must match
                ' the placeholder in the SQL text.
                cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Single-ID load with ordering on the caller's connection; ORDER BY comes after the fixed
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldDiscountTypeID As Int64)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction: the three-argument SqlCommand constructor enlists the
    ''' command in stTransaction, which must belong to scConnection. The transaction is neither
    ''' committed nor rolled back here; that stays with the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            ' Reads through this command see the transaction's own uncommitted changes, since they
            ' run on the same connection and transaction.
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction-bound form of FillSort. Among these overloads only the unfiltered Fill and
    ''' FillSort accept a SqlTransaction, so filtered reads inside a transaction have no overload of
    ''' their own.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSqlCommand As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "DiscountType")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            'The SQL query was aborted, exit gracefully
            Throw
        Catch ex As Exception
            ' Errors are wrapped as in every other overload; the transaction's state after a
            ' failure is left for the caller to handle.
            Throw New ApplicationException("clsDbDiscountType.Fill: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region ' Fill

#End Region ' Public Methods (Reading)

End Class
