Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition
#Region " Const Data "





#End Region

#Region " Retrieval "


#Region " 'Like' Retrieval Methods "


#Region " Multiple-Parameter Retrieval Methods "


    ''' <summary>
    ''' Filters on any columns named by the parameters, using LIKE for string values and "="
    ''' otherwise, and returns a typed table.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtEmployeePosition
        ' Every failure inside this block leaves through one of the two Catch clauses below. That
        ' covers a bad parameter name and SQL errors, so the caller never receives a half-filled
        ' table as the return value.
        Try

            ' Holds one condition per parameter, in the order the parameters were passed. The
            ' order changes only the text of the WHERE clause, not which rows match.
            Dim aList As New List(Of String)
            Dim aClause As String
            ' The column list is fixed, so the returned table always carries these three columns
            ' whatever filter is applied.
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Calling with no parameters gives a zero-length array and skips the loop. Passing
            ' Nothing explicitly for the array makes For Each fail, and that comes back wrapped by
            ' the outer Catch. Two parameters with the same name add two conditions on the same
            ' column.
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name without its "@" becomes the column name, so it must match a
                ' column of EmployeePosition exactly. For example, "@EmployeePosition" filters the
                ' [EmployeePosition] column.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values are compared with LIKE, so "%" and "_" in them act as
                ' wildcards and a string without either behaves as an exact match. Numbers,
                ' booleans and DBNull take the "=" branch.
                If TypeOf spParam.Value Is String Then
                    ' Only the parameter name goes into the SQL text; the value is sent separately
                    ' when the command runs. Trim strips every leading and trailing '@', so
                    ' "@@EmployeePosition" still names [EmployeePosition].
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName
                Else
                    ' A Value of Nothing is not a String, so it also takes this branch.
                    ' DBNull.Value compared with "=" matches no row under SQL Server's default
                    ' ANSI_NULLS behaviour, because NULL = NULL is not true.
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                End If
                ' Conditions are only collected here; the WHERE keyword is added once after the
                ' loop, so nothing is emitted for an empty list.
                aList.Add(aClause)
            Next

            ' With no parameters no WHERE is added and every row is returned.
            If aList.Count > 0 Then
                ' Clauses are joined with AND, so a row must satisfy every parameter.
                ' "@EmployeePosition" = "Man%" plus "@EmployeePositionIsAllowPriceChange" = True
                ' gives "WHERE [EmployeePosition] LIKE @EmployeePosition AND
                ' [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange".
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' stTransaction must be the transaction pending on scConnection, or Nothing when it
            ' has none. SqlCommand rejects a mismatch when the query runs.
            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds per execution, half of SqlCommand's 30 second default; every
                ' command in this file uses the same limit.
                scmRalbetoCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are added to this command. A parameter can
                ' belong to only one collection, so pass new instances on every call or this add
                ' throws.
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                ' Fill opens scConnection itself if it is closed and closes it again afterwards.
                ' When a transaction is passed, the connection is already open and stays open.
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    ' A query matching nothing leaves an empty table, never Nothing.
                    GetDataTableLike = New clsRalbetoDtEmployeePosition
                    ' Columns are matched into the typed table by name, so the three selected
                    ' names must match its column names. The row count that Fill returns is not
                    ' used.
                    sdaRalbetoDataAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            ' A thread abort is rethrown unchanged by Throw, so it keeps its own type and stack
            ' trace instead of becoming the ApplicationException of the next Catch. This clause
            ' must stay above the general one because Catch clauses are tried in order, and
            ' ThreadAbortException also derives from Exception.
            Throw

        Catch eExcept As Exception
            ' Every other failure, including a query past the 15 second timeout, reaches the
            ' caller as an ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Same filtering as GetDataTableLike, with rows ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtEmployeePosition
        ' Builds exactly the WHERE text of GetDataTableLike and then adds a sort. Failures are
        ' wrapped the same way, with the original error as InnerException.
        Try

            Dim aList As New List(Of String)
            Dim aClause As String
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Each parameter yields one condition as in GetDataTableLike: the name without '@' is
            ' the column, and a String value selects LIKE.
            For Each spParam As SqlParameter In aspParams
                ' The name check runs before any SQL is built, so one bad name rejects the whole
                ' call. Because it sits inside Try, the caller receives it wrapped in a second
                ' ApplicationException whose InnerException is this one.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName
                Else
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                End If
                aList.Add(aClause)
            Next

            ' ORDER BY must follow WHERE in SQL, so the filter text is appended first and the sort
            ' term after it.
            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' strOrderBy is placed into the SQL text unchanged, so it must be a valid ORDER BY
            ' list such as "[EmployeePosition] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' With one String parameter "@EmployeePosition", the text sent is the fixed SELECT,
            ' then " WHERE [EmployeePosition] LIKE @EmployeePosition", then " ORDER BY " and
            ' whatever OrderByTerm returned.
            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                ' The same one-collection rule holds here as in GetDataTableLike: passing
                ' SqlParameter objects already used in an earlier call makes this AddRange throw.
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataTableLikeSort = New clsRalbetoDtEmployeePosition
                    ' Fill adds rows to the new table in the order the reader returns them, so the
                    ' ORDER BY sequence is kept in the table's Rows collection.
                    sdaRalbetoDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            ' Rethrown unchanged, exactly as in GetDataTableLike.
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Same filtering as GetDataTableLike, but returns a typed data set with the rows in its
    ''' EmployeePosition table.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsEmployeePosition
        ' Same SQL construction as GetDataTableLike. Only the container differs: a data set whose
        ' table is located by the FieldNameEmployeePosition name.
        Try

            Dim aList As New List(Of String)
            Dim aClause As String
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Example: "@EmployeePositionID" = 7 is an Integer, so it falls to the "="
                    ' branch below. "@EmployeePosition" = "S%" takes this LIKE branch.
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName
                Else
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                End If
                aList.Add(aClause)
            Next

            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                ' The caller's parameter objects supply the values for the names written into
                ' strSQL above. Every name used in the text therefore has a matching value.
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    ' A new data set is created on every call, so rows never accumulate across
                    ' calls. By contrast, the Fill method below adds to a data set owned by the
                    ' caller.
                    GetDataSetLike = New clsRalbetoDsEmployeePosition
                    ' Rows go into the data set table named by FieldNameEmployeePosition; Fill
                    ' creates that table if the data set has none of that name.
                    sdaRalbetoDataAdapter.Fill(GetDataSetLike, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            ' The message joins the method name, the FieldNameEmployeePosition value and the
            ' original message. The original exception itself stays available as InnerException.
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataSetLike, with rows ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
         ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsEmployeePosition
        ' Same steps as GetDataSetLike, with the ORDER BY term appended after the WHERE text in
        ' the same position as in GetDataTableLikeSort.
        Try

            Dim aList As New List(Of String)
            Dim aClause As String
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A String value of "%" matches every non-NULL value of the column. It
                    ' therefore removes only rows where that column is NULL.
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName
                Else
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                End If
                aList.Add(aClause)
            Next

            If aList.Count > 0 Then
                ' Multiple conditions are joined with AND, so adding a parameter can only narrow
                ' the result, never widen it.
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataSetLikeSort = New clsRalbetoDsEmployeePosition
                    ' If the typed data set already defines a table with the
                    ' FieldNameEmployeePosition name, Fill loads into it by column name; otherwise
                    ' a new table of that name is created.
                    sdaRalbetoDataAdapter.Fill(GetDataSetLikeSort, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function


#End Region


#End Region


#Region " 'Equals' Retrieval Methods "


    ''' <summary>
    ''' Reads the rows whose EmployeePositionID equals the given value into a typed table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intEmployeePositionID As Integer _
    ) As clsRalbetoDtEmployeePosition

        ' The ID is the only filter and travels as a parameter, so its value never becomes part of
        ' the SQL text.
        Try
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                ' AddWithValue with an Integer gives the parameter the SQL int type. A value such
                ' as 42 is compared exactly, and an ID with no row leaves the returned table
                ' empty.
                scmRalbetoCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataTable = New clsRalbetoDtEmployeePosition
                    ' The typed table is created just before Fill. If the query fails, the Catch
                    ' below throws and no table is returned.
                    sdaRalbetoDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataTable by ID, with rows ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intEmployeePositionID As Integer _
    ) As clsRalbetoDtEmployeePosition

        Try
            ' The sort term is joined into the text once, when the string is built, while the ID
            ' is still sent as @EmployeePositionID.
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID ORDER BY " & OrderByTerm(strOrderBy)

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                ' The parameter name added here must equal the @EmployeePositionID written into
                ' strSQL, or the query fails at execution and is wrapped by the Catch.
                scmRalbetoCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataTableSort = New clsRalbetoDtEmployeePosition
                    sdaRalbetoDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Reads every row of EmployeePosition into a new typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDsEmployeePosition

        ' There is no WHERE clause, so every row of EmployeePosition is read in one query and the
        ' result grows with the table.
        Try
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataSet = New clsRalbetoDsEmployeePosition
                    ' The data set is new on each call, so its EmployeePosition table holds only
                    ' the rows of this query.
                    sdaRalbetoDataAdapter.Fill(GetDataSet, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Reads every row, ordered by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDsEmployeePosition

        Try
            ' Every row is read, with the ORDER BY term taken from OrderByTerm(strOrderBy) and
            ' appended directly after the table name.
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] ORDER BY " & OrderByTerm(strOrderBy)

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataSetSort = New clsRalbetoDsEmployeePosition
                    sdaRalbetoDataAdapter.Fill(GetDataSetSort, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try

    End Function

    ''' <summary>
    ''' Filters with "=" for every parameter, strings included, so "%" and "_" are matched
    ''' literally, unlike GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsEmployeePosition
        ' Two parameters "@EmployeePositionID" = 3 and "@EmployeePosition" = "Clerk" produce WHERE
        ' [EmployeePositionID] = @EmployeePositionID AND [EmployeePosition] = @EmployeePosition.
        Try

            Dim aList As New List(Of String)
            Dim aClause As String
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            For Each spParam As SqlParameter In aspParams
                ' A rejected name is thrown inside Try, so it reaches the caller as the
                ' InnerException of the general Catch's ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the parameter name in the same way as in the LIKE
                ' methods.
                aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                aList.Add(aClause)
            Next

            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                ' These are the same objects passed in; their names already match the placeholders
                ' written into strSQL by the loop.
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataSet = New clsRalbetoDsEmployeePosition
                    sdaRalbetoDataAdapter.Fill(GetDataSet, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Same equality filtering as the parameter overload of GetDataSet, with rows ordered by
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsEmployeePosition

        ' Equality-only filter as in the parameter overload of GetDataSet, followed by a sort.
        ' With no parameters it returns every row in sorted order.
        Try

            Dim aList As New List(Of String)
            Dim aClause As String
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                aList.Add(aClause)
            Next

            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE, so the text stays valid whether or not any filter
            ' was added.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataSetSort = New clsRalbetoDsEmployeePosition
                    sdaRalbetoDataAdapter.Fill(GetDataSetSort, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function


#End Region

#Region " Record retrieval methods "


    ''' <summary>
    ''' Reads the rows whose EmployeePositionID equals the given value into a typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intEmployeePositionID As Integer _
    ) As clsRalbetoDsEmployeePosition

        ' Runs the ID query of GetDataTable but loads the rows into a new typed data set under the
        ' FieldNameEmployeePosition table name.
        Try
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                scmRalbetoCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetDataSet = New clsRalbetoDsEmployeePosition
                    ' When no row has this ID, the named table exists but is empty, and the data
                    ' set itself is still returned.
                    sdaRalbetoDataAdapter.Fill(GetDataSet, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet by ID and returns the same shape of result.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intEmployeePositionID As Integer _
   ) As clsRalbetoDsEmployeePosition

        ' The query text and parameter are identical to those of GetDataSet by ID. Only the method
        ' name in the error message differs.
        Try
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                scmRalbetoCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetRecord = New clsRalbetoDsEmployeePosition
                    ' Zero rows leave the named table empty rather than producing Nothing, so code
                    ' reading the first row must check the row count first.
                    sdaRalbetoDataAdapter.Fill(GetRecord, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' Equality match on every parameter, as in the parameter overload of GetDataSet.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsEmployeePosition

        ' Equality filter built from parameter names, as in the parameter overload of GetDataSet,
        ' returned as a data set.
        Try

            Dim aList As New List(Of String)
            Dim aClause As String
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every parameter is compared with "=", whatever its value type, so string values
                ' are matched literally.
                aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                aList.Add(aClause)
            Next

            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetRecord = New clsRalbetoDsEmployeePosition
                    sdaRalbetoDataAdapter.Fill(GetRecord, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function

    ''' <summary>
    ''' LIKE for string values and "=" otherwise, as in GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsEmployeePosition

        ' LIKE for String values and "=" for everything else, chosen per parameter inside the loop
        ' below.
        Try

            Dim aList As New List(Of String)
            Dim aClause As String
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The type test is on the current Value. A parameter whose value is a String
                ' compares with LIKE, even if its SqlDbType was set to something else.
                If TypeOf spParam.Value Is String Then
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName
                Else
                    aClause = "[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName
                End If
                aList.Add(aClause)
            Next

            If aList.Count > 0 Then
                strSQL += " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scmRalbetoCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmRalbetoCommand.CommandTimeout = 15
                scmRalbetoCommand.Parameters.AddRange(aspParams)
                Using sdaRalbetoDataAdapter As New SqlDataAdapter(scmRalbetoCommand)
                    GetRecordLike = New clsRalbetoDsEmployeePosition
                    sdaRalbetoDataAdapter.Fill(GetRecordLike, FieldNameEmployeePosition)
                End Using
            End Using

        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            ' The message prefix names GetRecord, and the original error is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.GetRecord: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)

        End Try
    End Function


#End Region


#End Region

#Region " Fill Method "


    ''' <summary>
    ''' Opens its own connection from Connection.RalbetoConnectionString, so it never runs inside a
    ''' caller's transaction. Rows are added to whatever the EmployeePosition table of dsDataSet
    ''' already holds. Where that table has a primary key, rows with a matching key are refreshed
    ''' instead of duplicated.
    ''' </summary>
    Friend Shared Sub Fill( _
         ByVal dsDataSet As DataSet _
   )

        ' This method takes no connection or transaction from the caller. Opening, querying and
        ' closing all happen inside this Try.
        Try


            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            ' Using closes the connection even when Fill throws; the explicit Close below runs
            ' only on success.
            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened explicitly before the adapter runs, and Fill leaves an
                ' already open connection open.
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        ' Because dsDataSet belongs to the caller, its existing rows stay. Calling
                        ' Fill twice on a table without a primary key leaves two copies of each
                        ' row.
                        sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
                    End Using
                End Using
                ' Closing here and then disposing at End Using both end the connection; closing an
                ' already closed SqlConnection does not throw.
                scnConnection.Close()
            End Using
        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            ' A failure to open the connection, such as an unreachable server, also ends up here
            ' wrapped with this message.
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)
        End Try

    End Sub


    ''' <summary>
    ''' Same as Fill, with rows ordered by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort( _
         ByVal dsDataSet As DataSet, _
         ByVal strOrderBy As String _
   )

        ' Same connection handling as Fill, with only the query text changed to include a sort.
        Try

            ' strOrderBy is appended unchanged, so it must be a valid ORDER BY list.
            Dim strSQL As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open happens inside the Using block, so if it throws, the connection is still
                ' disposed before the Catch runs.
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                        ' Sorted rows are appended after any rows the table already held. Existing
                        ' rows are therefore not re-sorted, and the ORDER BY applies only to the
                        ' newly added block.
                        sdaDataAdapter.Fill(dsDataSet, FieldNameEmployeePosition)

                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch eExcept As ThreadAbortException
            Throw

        Catch eExcept As Exception
            ' Errors from FillSort carry the same "Fill" message prefix as Fill. The original
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table """ & FieldNameEmployeePosition & """: " & eExcept.Message, eExcept)
        End Try

    End Sub




#End Region

End Class
