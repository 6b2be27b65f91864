' Reads rows of the PosBarcodeFormats table (the ID, PrefixMatch and DataFormat columns) over a
' caller-supplied SqlConnection and returns them in a new clsDtPosBarcodeFormats data table or a
' new clsDsPosBarcodeFormats data set. Each method builds one SELECT statement and may add a WHERE
' clause, either from an ID or from the names of caller-supplied parameters. The sorted variants
' then append an ORDER BY clause built by OrderByTerm, and a SqlDataAdapter fills the new result
' object. The methods keep no shared state; they share only the column list and the OrderByTerm
' helper. Any failure other than a thread abort leaves the method as an ApplicationException that
' has a method-name prefix and holds the original error as InnerException.
Partial Friend NotInheritable Class clsDbPosBarcodeFormats

#Region "Methods -- Return a data table"

    ''' <summary>
    ''' Returns every row, unfiltered and unsorted; an empty table in the database gives a
    ''' clsDtPosBarcodeFormats with zero rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection) As clsDtPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                ' The SELECT must finish within thirty seconds, or the command raises a
                ' SqlException, which the outer Catch wraps.
                scmSelect.CommandTimeout = 30

                ' The adapter opens scConnection itself if the connection is closed and closes it
                ' again after Fill; a connection that is already open stays open, so a caller can
                ' run several reads on one open connection.
                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTable = New clsDtPosBarcodeFormats
                    ' The function name serves as the return variable, so the table assigned on
                    ' the line above is the value returned; Fill adds one row to it for each
                    ' result row.
                    sdaSelect.Fill(GetDataTable)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged, so they reach the caller as themselves and are
            ' not wrapped in an ApplicationException.
            Throw

        Catch eExcept As Exception
            ' Any other error, such as a SqlException or a failure to open the connection, is
            ' wrapped; its message is appended to the new text and the exception itself becomes
            ' InnerException.
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataTable, but sorted. strOrderBy is inserted verbatim after ORDER
    ''' BY, so it must be a valid sort list for this table, such as "[PrefixMatch] DESC, [ID]". An
    ''' empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection) As clsDtPosBarcodeFormats

        ' No WHERE clause is built, so all rows come back. The sort text from
        ' OrderByTerm(strOrderBy) is joined into the SQL string, because column names in ORDER BY
        ' cannot be sent as parameter values.
        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTableSort = New clsDtPosBarcodeFormats
                    ' Fill keeps the row order that the server returns, so the table's rows follow
                    ' the ORDER BY.
                    sdaSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Filters by equality on columns named after the parameters: each SqlParameter's name, without
    ''' its '@', must match a column of PosBarcodeFormats. An empty parameter array builds no WHERE
    ''' clause and returns every row.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosBarcodeFormats

        Try
            Dim strSql As String
            ' One predicate is collected per parameter; the predicates are joined with AND, so a
            ' row must meet every condition.
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                ' The name is checked before any SQL is built, because the WHERE text refers to
                ' each parameter by its '@' name. The ApplicationException thrown here is caught
                ' by this method's own Catch and wrapped once more.
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, so "@PrefixMatch" becomes
                ' "[PrefixMatch] = @PrefixMatch"; the column name goes into the SQL text, while
                ' the value stays a bound parameter.
                aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
            Next

            ' For the parameters @ID and @PrefixMatch, this appends " WHERE [ID] = @ID AND
            ' [PrefixMatch] = @PrefixMatch"; with no parameters the clause is left out.
            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                ' The caller's own parameter objects are bound to this command, which supplies
                ' values for the names used in the WHERE text; they must be bound before Fill,
                ' because Fill runs the command at once.
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTable = New clsDtPosBarcodeFormats
                    ' If no row matches every predicate, Fill leaves the new table empty and the
                    ' method returns it without error.
                    sdaSelect.Fill(GetDataTable)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Applies the same equality filter as the ParamArray GetDataTable and then sorts; strOrderBy
    ''' comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosBarcodeFormats

        Try
            Dim strSql As String
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                ' As in the unsorted overload, the part of the name after '@' becomes the
                ' bracketed column, so the name must match an existing column exactly.
                aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
            Next

            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' ORDER BY goes after any WHERE clause, as SQL requires; with only @ID the statement
            ' ends "... WHERE [ID] = @ID ORDER BY " followed by the text from OrderByTerm.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTableSort = New clsDtPosBarcodeFormats
                    sdaSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosBarcodeFormats

        Try
            Dim strSql As String
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                ' The operator depends on the runtime type of Value, not on SqlDbType. A value of
                ' Nothing or DBNull is not a String, so it takes the = branch.
                If (TypeOf spThis.Value Is String) Then
                    ' Characters such as '%', '_' and '[' inside the value act as LIKE patterns,
                    ' so a caller who wants them matched literally must escape them in the value.
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThis.ParameterName)
                Else
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
                End If
            Next

            ' Mixed predicates are joined with AND in the order the parameters were passed; the
            ' order has no effect on which rows are returned.
            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTableLike = New clsDtPosBarcodeFormats
                    sdaSelect.Fill(GetDataTableLike)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Applies the LIKE and equality filter of GetDataTableLike and then the OrderByTerm sort; the
    ''' filter parameters are bound the same way.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosBarcodeFormats

        Try
            Dim strSql As String
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                If (TypeOf spThis.Value Is String) Then
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThis.ParameterName)
                Else
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
                End If
            Next

            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort is appended whether or not a WHERE clause was built, so an empty parameter
            ' list still returns all rows in sorted order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTableLikeSort = New clsDtPosBarcodeFormats
                    sdaSelect.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Selects the rows whose ID equals intID; an ID with no matching row gives an empty table, not
    ''' an error.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intID As Integer) As clsDtPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats] " & _
                "WHERE [ID] = @ID"

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                With scmSelect.Parameters
                    ' AddWithValue takes the SQL type from the Integer argument, so @ID is sent as
                    ' an int and needs no conversion.
                    .AddWithValue("@ID", intID)
                End With

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTable = New clsDtPosBarcodeFormats
                    sdaSelect.Fill(GetDataTable)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same ID filter with an ORDER BY appended; the sort only decides the order among
    ''' rows that share the given ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intID As Integer) As clsDtPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats] " & _
                "WHERE [ID] = @ID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                With scmSelect.Parameters
                    .AddWithValue("@ID", intID)
                End With

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data table
                    GetDataTableSort = New clsDtPosBarcodeFormats
                    sdaSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataTable: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

#End Region

#Region "Methods -- Return a data set"

    ''' <summary>
    ''' Returns all rows inside a new clsDsPosBarcodeFormats instead of as a separate table; the
    ''' table name passed to Fill decides where the rows go.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSet = New clsDsPosBarcodeFormats
                    ' Fill puts the rows into the set's DataTable named "PosBarcodeFormats",
                    ' creating that table if the set lacks one, so this name must match the data
                    ' set's table name.
                    sdaSelect.Fill(GetDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            ' The wrapping is the same as in the data table methods; the message prefix names the
            ' data set methods.
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Data set counterpart of the unfiltered sorted table read; the rows keep the ORDER BY order
    ''' inside the named table.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSetSort = New clsDsPosBarcodeFormats
                    sdaSelect.Fill(GetDataSetSort, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same equality filter from parameter names as the ParamArray GetDataTable and
    ''' places the result in the data set's PosBarcodeFormats table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                ' For @DataFormat this adds "[DataFormat] = @DataFormat"; the value itself never
                ' enters the SQL text.
                aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
            Next

            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                ' The names in the WHERE text and the bound parameters come from the same array,
                ' so every referenced name has a value.
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSet = New clsDsPosBarcodeFormats
                    sdaSelect.Fill(GetDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Filters with equality and then sorts, returning a data set; strOrderBy comes before the
    ''' connection because the ParamArray has to be last.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
            Next

            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' The sort follows the WHERE clause, or follows FROM directly when there were no
            ' parameters.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSetSort = New clsDsPosBarcodeFormats
                    sdaSelect.Fill(GetDataSetSort, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Data set version of GetDataTableLike: string values use LIKE and all other values use =.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                ' For @PrefixMatch = "A%" and @ID = 3 the clause becomes "[PrefixMatch] LIKE
                ' @PrefixMatch AND [ID] = @ID".
                If (TypeOf spThis.Value Is String) Then
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThis.ParameterName)
                Else
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
                End If
            Next

            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSetLike = New clsDsPosBarcodeFormats
                    sdaSelect.Fill(GetDataSetLike, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Data set version of GetDataTableLikeSort: applies the LIKE and equality filter, then the
    ''' OrderByTerm sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String
            Dim aList As New List(Of String)
            Dim spThis As SqlClient.SqlParameter

            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats]"

            'construct the WHERE clause
            For Each spThis In aspParams
                If (Not spThis.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If

                If (TypeOf spThis.Value Is String) Then
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spThis.ParameterName)
                Else
                    aList.Add("[" & spThis.ParameterName.Trim(New Char() {"@"c}) & "] = " & spThis.ParameterName)
                End If
            Next

            If (aList.Count > 0) Then
                strSql &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort is appended after the optional WHERE clause, so it works with or without
            ' filter parameters.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the instance of the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30
                scmSelect.Parameters.AddRange(aspParams)

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSetLikeSort = New clsDsPosBarcodeFormats
                    sdaSelect.Fill(GetDataSetLikeSort, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Data set counterpart of the ID lookup; a missing ID gives no rows in the PosBarcodeFormats
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intID As Integer) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats] " & _
                "WHERE [ID] = @ID"

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                With scmSelect.Parameters
                    ' The parameter name "@ID" must stay the same as the name in the WHERE text
                    ' above, or the command fails at run time.
                    .AddWithValue("@ID", intID)
                End With

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSet = New clsDsPosBarcodeFormats
                    sdaSelect.Fill(GetDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Uses the ID filter with an ORDER BY appended and returns the rows in the data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intID As Integer) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats] " & _
                "WHERE [ID] = @ID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                With scmSelect.Parameters
                    .AddWithValue("@ID", intID)
                End With

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetDataSetSort = New clsDsPosBarcodeFormats
                    sdaSelect.Fill(GetDataSetSort, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetDataSet: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same ID query as GetDataSet(scConnection, intID) and returns the same kind of data
    ''' set; only the prefix of the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intID As Integer) As clsDsPosBarcodeFormats

        Try
            Dim strSql As String

            'construct Sql statement
            strSql = _
                "SELECT [ID], [PrefixMatch], [DataFormat] " & _
                "FROM [PosBarcodeFormats] " & _
                "WHERE [ID] = @ID"

            'define the SqlCommand object
            Using scmSelect As New SqlClient.SqlCommand(strSql, scConnection)
                scmSelect.CommandTimeout = 30

                With scmSelect.Parameters
                    .AddWithValue("@ID", intID)
                End With

                Using sdaSelect As New SqlClient.SqlDataAdapter(scmSelect)
                    'execute Sql statement, return results to data set
                    GetRecord = New clsDsPosBarcodeFormats
                    ' An ID with no row leaves the PosBarcodeFormats table empty, so callers must
                    ' check the row count before reading the first row.
                    sdaSelect.Fill(GetRecord, "PosBarcodeFormats")
                End Using
            End Using

        Catch eExcept As Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
                "clsDbPosBarcodeFormats.GetRecord: " & _
                "Error retrieving data from table ""PosBarcodeFormats"": " & _
                eExcept.Message, eExcept)

        End Try

    End Function

#End Region

End Class
