Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKillDamage
    '''================================================================================
    ''' <summary>
    ''' Returns all records in KillDamage.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    '''================================================================================
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection)

        ' Every row is returned, with no filter and no defined order.
        Try

            ' Define the SQL query.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds. A value of 0 would mean waiting without limit.
                sqCommand.CommandTimeout = 30
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards. A connection that is already open is left open. Rows go into
                    ' the DataSet table "KillDamage", which is created if absent. Rows already
                    ' in that table are kept, so calling twice on the same DataSet can list a
                    ' record twice.
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that an aborting thread is not
            ' reported as a data error. Without this clause the general handler below would
            ' wrap it.
            Throw

        Catch Ex As Exception
            ' Every other failure comes back as an ApplicationException with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns all records in KillDamage, sorted by the specified column.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="strOrderBy">The ORDER BY expression to sort the result set.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    '''================================================================================
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection)

        ' strOrderBy is appended verbatim after "ORDER BY", so it must be a complete ORDER BY
        ' expression such as "[fldKillDamageDescription] DESC".
        Try

            ' Define the SQL query.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage] ORDER BY " + OrderByTerm(strOrderBy))

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 30
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Only records matching the values of the Parameters are returned.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Filters by exact match on every parameter passed.
        Try
            ' Each parameter name is also used as the column name. For example,
            ' "@fldKillDamageActive" becomes "[fldKillDamageActive] = @fldKillDamageActive".
            ' With a second parameter "@fldKillDamageDescription", " AND
            ' [fldKillDamageDescription] = @fldKillDamageDescription" follows. The name goes
            ' into the SQL text as given, so it must be exactly a column of KillDamage or the
            ' server rejects the query.
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The check runs before any SQL is sent. This exception is caught by the
                    ' general handler below and rethrown wrapped, so callers see an
                    ' ApplicationException whose message starts with "clsDbKillDamage.Fill".
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                ' When no parameters are passed, the ParamArray is an empty array, not
                ' Nothing. No WHERE clause is added and every row is returned, as in the
                ' unfiltered Fill. A Nothing passed explicitly in place of the array fails in
                ' the loop above and comes back wrapped.
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    ' AddRange above attaches the caller's SqlParameter objects to this
                    ' command's collection. SqlClient refuses to add the same objects to
                    ' another command's collection afterwards, so each call needs fresh
                    ' parameters.
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in the other methods, so the abort is not wrapped.
            Throw

        Catch Ex As Exception
            ' This includes the "@" check above, whose message ends up after this prefix.
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters, sorted by the specified column.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="strOrderBy">The ORDER BY expression to sort the result set.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Only records matching the values of the Parameters are returned.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the same exact-match filter as Fill, followed by the caller's ORDER BY.
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                ' The WHERE clause must be in place before the ORDER BY is appended below. SQL
                ' accepts the clauses only in that order.
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Add the sort order into the SQL command.
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Records are returned if they contain the values specified in the Parameters.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                         ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Unlike Fill, a parameter whose Value is a String is compared with LIKE, and every
        ' other value uses "=".
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                ' Strings are filtered using LIKE, while other types use the equal (=) operator.
                If TypeOf spParam.Value Is String Then
                    ' LIKE treats the value as a pattern, so the caller must put the wildcards
                    ' into the string itself. For example, "%bruise%" matches any description
                    ' containing "bruise". A value with no % or _ matches only the whole
                    ' column value, and square brackets in the value also act as pattern
                    ' syntax.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on SqlDbType. A
                    ' parameter whose Value is Nothing or DBNull therefore gets "=" even when
                    ' it targets a text column.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters, sorted by the specified column.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="strOrderBy">The ORDER BY expression to sort the result set.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Records are returned if they contain the values specified in the Parameters.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                             ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the same LIKE/= rule as FillLike, with the caller's ORDER BY appended after
        ' the WHERE clause.
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                ' Strings are filtered using LIKE, while other types use the equal (=) operator.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                ' The WHERE clause must come before the ORDER BY appended next.
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Add the sort order into the SQL command.
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns the KillDamage with the specified ID.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="lngfldKillDamageID">The requested KillDamageID.</param>
    '''================================================================================
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal lngfldKillDamageID As Long)

        ' The ID is sent as a parameter. AddWithValue infers bigint from the Long. If no row
        ' has that ID, no row is added to the DataSet and no error is raised.
        Try

            ' Define the SQL query.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]" + _
                                    " WHERE [fldKillDamageID] = @fldKillDamageID")

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 30
                ' Define SqlParameters for each field in the WHERE clause.
                sqCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    ' If the DataSet already holds a "KillDamage" table, the row is added to
                    ' the rows already there.
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns the KillDamage with the specified ID, sorted by the specified column.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="strOrderBy">The ORDER BY expression to sort the result set.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="lngfldKillDamageID">The requested KillDamageID.</param>
    '''================================================================================
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal lngfldKillDamageID As Long)

        ' The ID filter is fixed. strOrderBy is appended verbatim after it and must be a
        ' complete ORDER BY expression.
        Try

            ' Define the SQL query.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]" + _
                                    " WHERE [fldKillDamageID] = @fldKillDamageID ORDER BY " + OrderByTerm(strOrderBy))

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                sqCommand.CommandTimeout = 30
                ' The parameter is bound as bigint, inferred from the Long.
                sqCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns all records in KillDamage.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="stTransaction">The SqlTransaction in whose scope the
    ''' SELECT statement is to run.</param>
    '''================================================================================
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction)

        ' The transaction must belong to scConnection, which is then already open. Fill leaves
        ' it open, and the SELECT sees the transaction's uncommitted changes.
        Try

            ' Define the SQL query.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds, the same as in the non-transaction overloads.
                sqCommand.CommandTimeout = 30
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    ' Because the connection is open, Fill neither opens nor closes it. Ending
                    ' the connection stays with the caller.
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns all records in KillDamage, sorted by the specified column.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="strOrderBy">The ORDER BY expression to sort the result set.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="stTransaction">The SqlTransaction in whose scope the
    ''' SELECT statement is to run.</param>
    '''================================================================================
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction)

        ' This is the transaction form of FillSort.
        Try

            ' Define the SQL query.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage] ORDER BY " + OrderByTerm(strOrderBy))

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqCommand.CommandTimeout = 30
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="stTransaction">The SqlTransaction in whose scope the
    ''' SELECT statement is to run.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Only records matching the values of the Parameters are returned.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the transaction form of the exact-match Fill. No parameters means every row
        ' is returned.
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is raised inside the Try, so it reaches the caller wrapped, and the
                    ' transaction itself is left untouched.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                ' The terms are joined with AND, so every parameter must match for a row to be
                ' returned.
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    ' The open connection of the transaction is left open after the fill.
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters, sorted by the specified column.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="strOrderBy">The ORDER BY expression to sort the result set.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="stTransaction">The SqlTransaction in whose scope the
    ''' SELECT statement is to run.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Only records matching the values of the Parameters are returned.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                         ByVal strOrderBy As String, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the transaction form of the exact-match FillSort. The WHERE clause is built
        ' first and the ORDER BY after it.
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                ' The WHERE clause must precede the ORDER BY appended next.
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Add the sort order into the SQL command.
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="stTransaction">The SqlTransaction in whose scope the
    ''' SELECT statement is to run.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Records are returned if they contain the values specified in the Parameters.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                         ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the transaction form of FillLike. String values use LIKE and carry their own
        ' wildcards, and every other value uses "=".
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                ' Strings are filtered using LIKE, while other types use the equal (=) operator.
                If TypeOf spParam.Value Is String Then
                    ' A String without % or _ matches only the whole column value.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns records in KillDamage according to the filter criteria passed
    ''' in the Parameters, sorted by the specified column.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="strOrderBy">The ORDER BY expression to sort the result set.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="stTransaction">The SqlTransaction in whose scope the
    ''' SELECT statement is to run.</param>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    ''' <remarks>Records are returned if they contain the values specified in the Parameters.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                             ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the transaction form of FillLikeSort.
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL query, minus the WHERE clause, which will be added following.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]")

            ' Loop through the passed Parameters, constructing the WHERE clause.
            For Each spParam In aspParams

                ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                ' and remove the at sign to get the Table column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Add a term for this column name into the WHERE clause.
                ' Strings are filtered using LIKE, while other types use the equal (=) operator.
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies the wildcards in the value. For example, "%cut"
                    ' matches values ending in "cut".
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Add the WHERE clause into the SQL command.
            If astrWhere.Count > 0 Then
                ' The WHERE clause must precede the ORDER BY appended next.
                strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Add the sort order into the SQL command.
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqCommand.CommandTimeout = 30
                ' Add the filter Parameters to the SqlCommand.
                sqCommand.Parameters.AddRange(aspParams)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Returns the KillDamage with the specified ID.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet returned from the SELECT command.</param>
    ''' <param name="scConnection">A SqlConnection to the Connection database.</param>
    ''' <param name="stTransaction">The SqlTransaction in whose scope the
    ''' SELECT statement is to run.</param>
    ''' <param name="lngfldKillDamageID">The requested KillDamageID.</param>
    '''================================================================================
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                     ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal lngfldKillDamageID As Long)

        ' This is the transaction form of the fill by ID. If no row matches, no row is added
        ' and no error is raised.
        Try

            ' Define the SQL query.
            Dim strSql As String = ("SELECT [fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]" + _
                                    " FROM [KillDamage]" + _
                                    " WHERE [fldKillDamageID] = @fldKillDamageID")

            ' Define a command to retrieve the data.
            Using sqCommand As New SqlCommand(strSql, scConnection, stTransaction)
                sqCommand.CommandTimeout = 30
                ' Define SqlParameters for each field in the WHERE clause.
                sqCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                ' Use a DataAdapter to execute the command and dsget the results.
                Using sdaAdapter As New SqlDataAdapter(sqCommand)
                    sdaAdapter.Fill(dsDataSet, "KillDamage")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            ' Any failure comes back wrapped. Whether to roll back the transaction is left to
            ' the caller.
            Throw New ApplicationException("clsDbKillDamage.Fill: Error retrieving data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Removes the KillDamage with the specified ID.
    ''' </summary>
    ''' <param name="lngfldKillDamageID">The requested KillDamageID.</param>
    '''================================================================================
    Friend Overloads Shared Sub Delete(ByVal lngfldKillDamageID As Long)

        ' The delete runs on a connection created here and is complete when this method
        ' returns. If no row has the ID, nothing is removed and no error is raised, because
        ' the affected-row count is discarded.
        Try

            ' Define the SQL command. 
            Dim strSql As String = "DELETE FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"

            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an open connection. Unlike the adapter's Fill, it does
                ' not open one itself.
                scConnection.Open()
                ' Define a SqlCommand to perform the DELETE.
                Using sqCommand As New SqlCommand(strSql, scConnection)
                    sqCommand.CommandTimeout = 30
                    ' Define a SqlParameter for each field and add it to the Parameters.
                    sqCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                    ' Perform the DELETE.
                    sqCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            ' Failures, including a failed Open, are wrapped with the "clsDbKillDamage.Delete"
            ' prefix.
            Throw New ApplicationException("clsDbKillDamage.Delete: Error deleting data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub


    '''================================================================================
    ''' <summary>
    ''' Removes records from KillDamage according to the criteria specified
    ''' in the Parameters.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameters to filter the results by.</param>
    '''================================================================================
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        ' This overload always opens its own connection from
        ' modGlobals.Connection.PcsConnectionString. It therefore never runs inside a
        ' SqlTransaction that the caller holds on another connection.
        Try
            Dim spParam As SqlParameter

            ' Define a series of terms to be included in the WHERE clause.
            ' These will later be joined by the "AND" SQL operator.
            Dim astrWhere As New List(Of String)

            ' Define the SQL DELETE command.
            Dim strSql As String = "DELETE FROM [KillDamage]"

            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A name
                ' without "@" therefore fails while the connection is open, and leaving the
                ' Using block closes it.
                scConnection.Open()

                ' Loop through the passed Parameters, constructing the WHERE clause.
                For Each spParam In aspParams

                    ' Since the SqlParameters are named the same as the Table columns, we can use the ParameterName
                    ' and remove the at sign to get the Table column name.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' This is raised after Open but before any DELETE is sent, so no row
                        ' has been removed yet.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                    End If

                    ' Add a term for this column name into the WHERE clause.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                Next spParam

                ' Add the WHERE clause into the SQL command.
                If astrWhere.Count > 0 Then
                    ' With no parameters no WHERE clause is appended, so the statement removes
                    ' every row in KillDamage. Each parameter that is passed narrows the
                    ' delete, and the terms are joined with AND.
                    strSql += " WHERE " & Join(astrWhere.ToArray, " AND ")
                End If

                ' Define a SqlCommand to perform the DELETE.
                Using sqCommand As New SqlCommand(strSql, scConnection)
                    sqCommand.CommandTimeout = 30
                    ' Add the criteria Parameters to the SqlCommand.
                    sqCommand.Parameters.AddRange(aspParams)
                    ' Perform the DELETE.
                    sqCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            ' The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbKillDamage.Delete: Error deleting data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try
    End Sub


    '''================================================================================
    ''' <summary>
    ''' Deletes the KillDamage with the specified ID.
    ''' </summary>
    ''' <param name="lngfldKillDamageID">The KillDamageID.</param>
    ''' <remarks>Designed to be called as part of a larger Delete transaction.</remarks>
    '''================================================================================
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldKillDamageID As Long)

        ' The caller must pass an already open connection. It is neither opened nor closed
        ' here, so it stays usable for the caller's further work.
        Try

            ' Define the SQL command. 
            Dim strSql As String = "DELETE FROM [KillDamage] WHERE [fldKillDamageID] = @fldKillDamageID"

            ' Define a SqlCommand to perform the DELETE.
            Using sqCommand As New SqlCommand(strSql, scConnection)
                ' A missing ID deletes nothing and raises no error, because the affected-row
                ' count is discarded.
                sqCommand.CommandTimeout = 30
                ' Define a SqlParameter for each field and add it to the Parameters.
                sqCommand.Parameters.AddWithValue("@fldKillDamageID", lngfldKillDamageID)
                ' Perform the DELETE.
                sqCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            ' The connection's state after a failure is left for the caller to handle.
            Throw New ApplicationException("clsDbKillDamage.Delete: Error deleting data from table ""KillDamage"": " & Ex.Message, Ex)

        End Try

    End Sub

End Class
