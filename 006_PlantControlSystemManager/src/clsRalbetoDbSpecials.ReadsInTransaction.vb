' Reads rows of the Specials table through a caller's connection and transaction. It returns them
' either as the typed table clsRalbetoDtSpecials or inside the typed data set
' clsRalbetoDsSpecials. Every method selects the same six columns; the variants differ only in the
' WHERE clause (none, one integer SpecialID, or one equality or LIKE test per SqlParameter joined
' with AND) and in whether an ORDER BY from SafeOrderBy follows it. No state is kept between
' calls: each method builds its SQL, runs it once through a SqlDataAdapter with a 15-second
' timeout, and disposes the command and adapter before returning. Any failure other than a thread
' abort comes back as an ApplicationException whose InnerException is the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecials

#Region "Public Shared Methods / subs"
    Friend Shared Function GetDataTable(
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
        Try
            Dim strSql As String
            ' Holds one condition per parameter, in argument order; they are joined afterwards so
            ' that only the gaps between them get AND.
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                ' The name serves both as the SQL placeholder and, without its '@', as the column
                ' name. A name without '@' cannot fill both roles, so it is rejected before any
                ' SQL is sent.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes every '@' from both ends, and the remainder is bracketed.
                ' "@SpecialID" gives "[SpecialID] = @SpecialID"; adding "@SpecialActive" yields
                ' "... WHERE [SpecialID] = @SpecialID AND [SpecialActive] = @SpecialActive". A
                ' Value of DBNull produces "= NULL", which matches no rows under SQL Server's
                ' default ANSI_NULLS setting.
                strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")

            ' Passing stTransaction enlists the read in the caller's transaction, so changes made
            ' earlier in that transaction and not yet committed are visible to this query.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Seconds; a query that runs longer fails with a SqlException, which the general
                ' handler below wraps.
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached, not copies. A SqlParameter
                ' can belong to only one command's collection at a time, so callers should build
                ' fresh parameters for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    ' Fill opens the connection if it is closed and restores that state
                    ' afterwards; a connection carrying a transaction is already open. The typed
                    ' table goes through the DataTable overload, so columns are matched by the
                    ' selected column names.
                    sdAdapter.Fill(dtDataTable)

                    ' Returning from inside the Using blocks still disposes the adapter and
                    ' command; the filled table does not depend on either.
                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are re-raised unchanged, so they are not turned into an
            ' ApplicationException by the handler below.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing-'@' exception above, is wrapped with the
            ' original kept as InnerException, so callers only need to catch one exception type.
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same filtering as the parameter overload of GetDataTable, followed by an ORDER BY from
    ''' SafeOrderBy. The sort text is built into the SQL string rather than sent as a parameter,
    ''' because a parameter in ORDER BY would be a value, not a column reference.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only; the Like variants switch to LIKE for string values.
                strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")
            ' ORDER BY must follow WHERE, so it is appended only after the optional WHERE. With no
            ' parameters the statement runs straight from FROM [Specials] to ORDER BY. Whatever
            ' SafeOrderBy returns goes into the SQL text unchanged.
            strSql += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The caller's parameter objects become owned by this command, as in GetDataTable.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    ' Fills the table the same way as the unsorted overload; rows arrive in the
                    ' order the ORDER BY gives.
                    sdAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Works like the parameter overload of GetDataTable, except that a parameter whose Value is a
    ''' String is compared with LIKE. The caller supplies any wildcards inside the value: "Summer%"
    ''' matches text starting with Summer, while a value with no %, _ or [ behaves like an exact
    ''' match.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the value's runtime type, not at SqlDbType.
                ' @SpecialDescription = "%Sale%" gives "[SpecialDescription] LIKE
                ' @SpecialDescription", while @SpecialActive = True gives "[SpecialActive] =
                ' @SpecialActive".
                If TypeOf spParam.Value Is String Then
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull, fall through to '='.
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The same ownership rule applies: parameters should not be reused across calls.
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines the LIKE-for-strings rule of GetDataTableLike with an ORDER BY from SafeOrderBy,
    ''' which is placed after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE with caller-supplied wildcards; every other value gets
                ' '='.
                If TypeOf spParam.Value Is String Then
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")
            ' Appended after the WHERE so the statement stays valid whether or not any filter was
            ' added.
            strSql += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filters on SpecialID alone and returns the matching rows; if none match, an empty typed
    ''' table is returned rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intSpecialID As Integer) As clsRalbetoDtSpecials
        Try
            Dim strSql As String

            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the value is sent
                ' as an int.
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same SpecialID filter as the overload above, with SafeOrderBy's text appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intSpecialID As Integer) As clsRalbetoDtSpecials
        Try
            Dim strSql As String

            ' The fixed WHERE comes first and ORDER BY last, the only order SQL Server accepts.
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of Specials, unfiltered and unsorted, into a new typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecials
        Try
            Dim strSql As String

            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    ' Naming "Specials" makes Fill put the rows into the data set's table of that
                    ' name. If the typed set defines that table, its schema is used; otherwise
                    ' Fill adds a new table called Specials.
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Loads every row of Specials into the typed data set, in the order SafeOrderBy's text gives.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecials
        Try
            Dim strSql As String

            ' There is no WHERE here, so ORDER BY follows FROM directly.
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    ' Rows go into the data set's Specials table, as in GetDataSet.
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same equality filter as the parameter overload of GetDataTable, but the rows land in the
    ''' Specials table of a new typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "@SpecialAllLevels" becomes "[SpecialAllLevels] = @SpecialAllLevels"; with no
                ' parameters the WHERE is left out and the whole table is loaded.
                strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    ' Filled by table name, so the rows go to the Specials table of the typed set.
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Equality filter plus an ORDER BY, with the result returned in the typed data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only, one condition per parameter, joined by AND below.
                strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")
            ' Appended after the optional WHERE; the statement is valid with or without filters.
            strSql += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Data-set form of GetDataTableLike: string values are matched with LIKE, and other values
    ''' with '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The decision is made from the value's runtime type. A string passed for a
                ' numeric column therefore also gets LIKE, and SQL Server converts the types for
                ' the comparison.
                If TypeOf spParam.Value Is String Then
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    ' The filtered rows go into the data set's Specials table.
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Data-set form of GetDataTableLikeSort: a LIKE or equality filter per parameter, then an
    ''' ORDER BY from SafeOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "%Sale%" on @SpecialDescription becomes a LIKE test; Nothing or a Boolean value
                ' becomes '='.
                If TypeOf spParam.Value Is String Then
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")
            ' Placed last because ORDER BY cannot come before WHERE.
            strSql += " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the rows with the given SpecialID inside the typed data set; if none match, the
    ''' Specials table is simply empty.
    ''' </summary>
    Friend Shared Function GetDataSet( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intSpecialID As Integer) As clsRalbetoDsSpecials
        Try
            Dim strSql As String

            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The Integer is sent as an int parameter, so the comparison needs no conversion
                ' on the server.
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    'Same as GetDataSet except name is more clear for a dataset with 1 record
    Friend Shared Function GetRecord( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intSpecialID As Integer) As clsRalbetoDsSpecials
        Try
            Dim strSql As String

            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials] WHERE [SpecialID] = @SpecialID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Same single int parameter as GetDataSet; if no row matches, the returned set's
                ' Specials table is empty rather than missing.
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as the parameter overload of GetDataSet. Nothing limits the result to
    ''' one row, so a filter matching several rows returns them all, and calling with no parameters
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecials
        Try
            Dim strSql As String
            Dim strWhereParams As New List(Of String)

            'Build a WHERE/AND clause for each parameter
            strSql = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] FROM [Specials]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only; string values are not switched to LIKE here.
                strWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next

            'Construct the SQL as the original statement with appended WHERE clauses
            If strWhereParams.Count > 0 Then strSql += " WHERE " & Join(strWhereParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    ' The rows go into the data set's Specials table; callers wanting a single
                    ' record check that table's row count.
                    sdAdapter.Fill(dsDataSet, "Specials")

                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Private Shared Methods"
#End Region

End Class
