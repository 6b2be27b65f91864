Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbGiftCard

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="strOrderBy">Order by field</param>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>This overload is provided for convenience. When sorting, consider also 
    ''' using stored procedures which execute faster.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtGiftCard

        ' Every failure here, including a malformed strOrderBy, reaches the caller as
        ' ApplicationException with the original SqlException or other cause kept as
        ' InnerException.
        Try
            ' strOrderBy is placed verbatim after ORDER BY, so it must be a complete sort
            ' expression such as "[Created] DESC".
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] ORDER BY " & OrderByTerm(strOrderBy)
            ' When stTransaction is set, it must belong to scConnection. When scConnection
            ' already has an open transaction, SqlClient requires that transaction here as
            ' well, or execution throws.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds; a slower query raises a timeout SqlException, which the
                ' general Catch below wraps.
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dtReturn As New clsDtGiftCard
                    ' Fill opens scConnection if it is closed and closes it again afterward;
                    ' an already open connection is left open. Rows land in the typed table by
                    ' column name, so the SELECT list has to keep the typed table's column
                    ' names.
                    sdaAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort keeps its own type instead of being wrapped
            ' into ApplicationException by the next handler.
            Throw
        Catch exp As Exception
            ' The inner exception carries the provider's detail; the message prefix is only
            ' text and is not used for matching anywhere in this class.
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>Fields must be named like actual database column names with leading '@'.
    ''' If ANY of these fields is null, ALL comparisons in WHERE clause will fail.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCard

        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            ' With no parameters, the list stays empty, no WHERE is added, and every row of
            ' the table comes back. Passing Nothing explicitly instead of an empty list makes
            ' this loop throw, and that error is wrapped below.
            For Each spParam As SqlParameter In aspParams

                ' This check sits inside Try, so its ApplicationException is caught by the
                ' general handler and wrapped a second time. The caller finds this message in
                ' InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' removed, for example "@Code"
                ' becomes "[Code] = @Code". Trim also strips any trailing '@' characters.
                asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            If asConditions.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. For
                ' example, @Code and @Active give "WHERE [Code] = @Code AND [Active] =
                ' @Active".
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command. Their
                ' names must therefore be exactly the placeholders written into the WHERE
                ' clause above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dtReturn As New clsDtGiftCard
                    sdaAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="strOrderBy">Order by field</param>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>This overload is provided for convenience. When sorting, consider also 
    ''' using stored procedures which execute faster.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCard

        ' Same filter rules as GetDataTable with parameters, plus the caller's sort appended
        ' at the end.
        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' One equality test per parameter. A parameter supplied twice under the same
                ' name would produce a duplicate placeholder, and SQL Server rejects the
                ' command.
                asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            If asConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause in T-SQL, so it is appended only after
            ' all conditions are in place.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Parameters are added after the SQL text is complete. Their order does not
                ' matter, because SqlClient binds them by name, not by position.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dtReturn As New clsDtGiftCard
                    sdaAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>Fields must be named like actual database column names with leading '@'.
    ''' To determine the comparison operator (LIKE vs. =), the field type is used.
    ''' If ANY of these fields is null, ALL comparisons in WHERE clause will fail.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
            ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCard

        ' Same as GetDataTable with parameters, except that string values are compared with
        ' LIKE.
        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The operator is chosen from the runtime type of Value, not from SqlDbType or
                ' DbType. A parameter whose Value is Nothing or DBNull therefore gets "=",
                ' even for a text column.
                If TypeOf (spParam.Value) Is String Then
                    ' Under LIKE, % and _ in the value act as wildcards; for example, "GC%"
                    ' matches every code that starts with GC. A literal % or _ has to be
                    ' written as [%] or [_] to match itself.
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates and booleans keep exact equality, so only string values
                    ' can act as patterns.
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next
            If asConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dtReturn As New clsDtGiftCard
                    sdaAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="strOrderBy">Order by field</param>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>This overload is provided for convenience. When sorting, consider also 
    ''' using stored procedures which execute faster.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtGiftCard

        ' Pattern filter plus sort: strings use LIKE, everything else uses "=", all joined
        ' with AND, and the sort is appended last.
        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A parameter built with a string Value for a numeric column still gets LIKE
                ' here, and SQL Server then converts the column to text before comparing.
                If TypeOf (spParam.Value) Is String Then
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next
            If asConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If
            ' strOrderBy follows the WHERE clause verbatim and may name any of the selected
            ' columns, with ASC or DESC.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dtReturn As New clsDtGiftCard
                    sdaAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="intGiftCardID">Primary key field</param>
    ''' <returns>strongly typed data table of records</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal intGiftCardID As Integer) As clsDtGiftCard

        ' Single-key lookup. The only parameter is created here, so none of the '@' naming
        ' rules apply to callers.
        Try
            'Build strongly typed query
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dtReturn As New clsDtGiftCard
                    sdaAdapter.Fill(dtReturn)
                    ' An unknown key gives an empty table, not Nothing and not an exception.
                    Return dtReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="strOrderBy">Order by field</param>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="intGiftCardID">Primary key field</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>This overload is provided for convenience. When sorting, consider also 
    ''' using stored procedures which execute faster.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal intGiftCardID As Integer) As clsDtGiftCard

        ' The sort only changes row order among the rows that match this one key value.
        Try
            'Build strongly typed query
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID ORDER BY " & OrderByTerm(strOrderBy)

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The placeholder name must match the @GiftCardID in the SQL text above.
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dtReturn As New clsDtGiftCard
                    sdaAdapter.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataTable: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row of GiftCard, unfiltered and in no guaranteed order, inside the typed
    ''' data set.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsGiftCard

        Try
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    ' The name "GiftCard" sends the rows into the data set's GiftCard table.
                    ' Without it, Fill would create and fill a separate table named "Table".
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Errors are wrapped exactly as in the data table methods, with the original kept
            ' as InnerException.
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Like GetDataSet without parameters, but sorted by strOrderBy, which is inserted into the
    ''' SQL as given.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsGiftCard

        Try
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    ' The rows fill the data set's GiftCard table in the order the server
                    ' returned them.
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>Fields must be named like actual database column names with leading '@'.
    ''' If ANY of these fields is null, ALL comparisons in WHERE clause will fail.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' Data set form of the exact-match filter: each parameter adds "[Column] = @Column",
        ' and all conditions must hold.
        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column comes from the parameter name, so a name that does not match a
                ' real column fails at execution, not here.
                asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            If asConditions.Count > 0 Then
                ' An empty parameter list skips this step and returns the whole table.
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    ' Table name "GiftCard" is required for the rows to reach the typed table
                    ' instead of a new "Table".
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="strOrderBy">Order by field</param>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>This overload is provided for convenience. When sorting, consider also 
    ''' using stored procedures which execute faster. 
    ''' Fields must be named like actual database column names with leading '@'.
    ''' If ANY of these fields is null, ALL comparisons in WHERE clause will fail.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' Exact-match filter followed by a caller-supplied sort, returned in the data set's
        ' GiftCard table.
        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            If asConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, or directly after FROM when no parameters were
            ' given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>Fields must be named like actual database column names with leading '@'.
    ''' To determine the comparison operator (LIKE vs. =), the field type is used.
    ''' If ANY of these fields is null, ALL comparisons in WHERE clause will fail.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
             ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' Data set form of the pattern filter: string values use LIKE, all other values use
        ' "=".
        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Value, not the declared parameter type, decides the operator; DBNull and
                ' Nothing fall through to "=".
                If TypeOf (spParam.Value) Is String Then
                    ' For example, "%123" matches any code ending in 123, and "GC_1" matches
                    ' "GC01", "GCA1" and similar.
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next
            If asConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If


            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a typed data table from table GiftCard
    ''' </summary>
    ''' <param name="strOrderBy">Order by field</param>
    ''' <param name="scConnection">The connection to execute this method with.</param>
    ''' <param name="stTransaction">The transaction to execute this method with.</param>
    ''' <param name="aspParams">Fields to filter in WHERE clause</param>
    ''' <returns>strongly typed data table of records</returns>
    ''' <remarks>This overload is provided for convenience. When sorting, consider also 
    ''' using stored procedures which execute faster.
    ''' Fields must be named like actual database column names with leading '@'.
    ''' To determine the comparison operator (LIKE vs. =), the field type is used.
    ''' If ANY of these fields is null, ALL comparisons in WHERE clause will fail.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
             ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

        ' Pattern filter plus sort, combining the rules of GetDataSetLike and GetDataSetSort.
        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Same operator rule as in the other Like methods, so the same parameter gives
                ' the same WHERE text in every overload.
                If TypeOf (spParam.Value) Is String Then
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next
            If asConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If
            ' The sort follows the WHERE clause verbatim; it must be valid T-SQL on its own.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function


    ''' <summary>
    ''' Single-key lookup returned as a data set. An unknown key leaves the GiftCard table empty
    ''' rather than raising an error.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, intGiftCardID As Integer) As clsDsGiftCard
        Try
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer key.
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetDataSet: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set, not a single row. Callers read the GiftCard table, which is empty
    ''' for an unknown key.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intGiftCardID As Integer) As clsDsGiftCard

        Try
            'Build strongly typed query
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"

            'Execute query
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    ' Zero rows is a normal result here and is not treated as a failure.
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter returned as a data set. With no parameters it returns every row in
    ''' the table, so the result can contain more than one record.
    ''' </summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGiftCard

        Try
            'Build strongly typed query
            Dim asConditions As New List(Of String)
            Dim strSQL As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], [CurrentValue], [Active] FROM [GiftCard]"
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter must name a real column, because "@Active" becomes "[Active]
                ' = @Active" without any lookup against the schema.
                asConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next
            If asConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            End If

            'Execute query
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The placeholders written above and these parameters share names, which is
                ' how SqlClient binds them.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsReturn As New clsDsGiftCard
                    sdaAdapter.Fill(dsReturn, "GiftCard")
                    Return dsReturn
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The check for the leading '@' also ends up here, nested one level deeper in
            ' InnerException.
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & exp.Message, exp)
        End Try

    End Function


End Class
