Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosTillCountDenominations
    ''' <summary>Returns a filled instance of <see cref="clsDrPosTillCountDenominations"/>, or <c>Nothing</c> if none found.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria. Use LIKE operator for string SqlParameters (i.e. where .Value is a String).</param>
    ''' <returns>A filled instance of <see cref="clsDrPosTillCountDenominations"/>, or <c>Nothing</c> if none found.</returns>
    Friend Shared Function GetDataRowLike( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrPosTillCountDenominations
        ' drS stays Nothing unless a row is found, so an empty result returns Nothing rather than
        ' throwing.
        Dim drS As clsDrPosTillCountDenominations = Nothing
        Try
            ' One condition per parameter, joined with AND, so a row must meet every criterion.
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                ' The name is used twice below: as the placeholder and, without the '@', as the
                ' column name. Without the '@' the placeholder would be read as a column, so every
                ' name is checked before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values are compared with LIKE, so % and _ in the value act as wildcards.
                ' Every other value type, numbers included, is compared with =.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends, so "@Name" gives "[Name] LIKE @Name". The
                    ' parameter name must therefore match a column of the table.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters the WHERE clause is left out and every row is read. For example,
            ' @Name = "5%" and @Value = 5 give "WHERE [Name] LIKE @Name AND [Value] = @Value".
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using sCmd As New SqlCommand(strSQL, scConnection)
                ' In seconds; this is the same as the SqlCommand default.
                sCmd.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection at a time, so callers
                ' must pass instances not already added to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    Using datS As New clsDtPosTillCountDenominations
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. An already open connection is left open.
                        sdaTable.Fill(datS)
                        ' Only the first row is kept. Without ORDER BY the server decides which of
                        ' several matches comes first. The cast relies on the typed table creating
                        ' its rows as clsDrPosTillCountDenominations.
                        If datS.Rows.Count > 0 Then drS = DirectCast(datS.Rows(0), clsDrPosTillCountDenominations)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped as a data error by the
            ' handler below.
            Throw
        Catch exError As Exception
            ' The original exception is kept as InnerException. Callers see an
            ' ApplicationException for any database or SQL error.
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return drS
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDrPosTillCountDenominations"/>, or <c>Nothing</c> if none found.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="intDenominationID">The value to use to to search for and retrieve a record.</param>
    ''' <returns>A filled instance of <see cref="clsDrPosTillCountDenominations"/>, or <c>Nothing</c> if none found.</returns>
    Friend Shared Overloads Function GetDataRow( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal intDenominationID As Integer _
    ) As clsDrPosTillCountDenominations
        ' Nothing is returned when no row has this DenominationID.
        Dim drS As clsDrPosTillCountDenominations = Nothing
        Try
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"
            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' The ID goes in as a parameter and never into the SQL text.
                sCmd.Parameters.AddWithValue("@DenominationID", intDenominationID)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    Using datS As New clsDtPosTillCountDenominations
                        sdaTable.Fill(datS)
                        ' If several rows share the ID, only the first one returned is kept.
                        If datS.Rows.Count > 0 Then drS = DirectCast(datS.Rows(0), clsDrPosTillCountDenominations)
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return drS
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Overloads Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            ' No WHERE or ORDER BY, so every row comes back in whatever order the server returns
            ' them.
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                Using sdaTable As New SqlDataAdapter(sCmd)
                    ' A new table is made on each call. It is returned empty, not Nothing, when
                    ' the table holds no rows.
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function


    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="strOrderBy">A SQL ORDER BY clause, or <c>Nothing</c> or empty string for no sort order.</param>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Overloads Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            ' strOrderBy is appended exactly as written, so it must be valid SQL. For example,
            ' "[SortIndex], [Name]" gives "... ORDER BY [SortIndex], [Name]".
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] ORDER BY " & OrderByTerm(strOrderBy)
            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                Using sdaTable As New SqlDataAdapter(sCmd)
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria.</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Overloads Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                ' Same rule as in GetDataRowLike: the name doubles as placeholder and, without the
                ' '@', as column name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every value, strings included, is compared with =, so % and _ match only
                ' themselves. For example, "@SortIndex" becomes "[SortIndex] = @SortIndex".
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters every row is returned.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function


    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="strOrderBy">A SQL ORDER BY clause, or <c>Nothing</c> or empty string for no sort order.</param>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria.</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Overloads Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings are compared with = here as well, not LIKE.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY has to follow WHERE, so it is appended only after the criteria. The text is
            ' used exactly as written.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria. Use LIKE operator for string SqlParameters (i.e. where .Value is a String).</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataTableLike( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE with % and _ as wildcards. Other types use =.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters every row is returned.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function


    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="strOrderBy">A SQL ORDER BY clause, or <c>Nothing</c> or empty string for no sort order.</param>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria. Use LIKE operator for string SqlParameters (i.e. where .Value is a String).</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE with % and _ as wildcards. Other types use =.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY is appended after the WHERE clause, exactly as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="intDenominationID">The value to use to to search for and retrieve a record.</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Overloads Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal intDenominationID As Integer _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"
            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' The ID goes in as a parameter and never into the SQL text.
                sCmd.Parameters.AddWithValue("@DenominationID", intDenominationID)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    ' The table is returned empty, not Nothing, when no row has this ID.
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDtPosTillCountDenominations"/>.</summary>
    ''' <param name="strOrderBy">A SQL ORDER BY clause, or <c>Nothing</c> or empty string for no sort order.</param>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="intDenominationID">The value to use to to search for and retrieve a record.</param>
    ''' <returns>A filled instance of <see cref="clsDtPosTillCountDenominations"/>.</returns>
    Friend Shared Overloads Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal intDenominationID As Integer _
    ) As clsDtPosTillCountDenominations
        Dim datResults As clsDtPosTillCountDenominations
        Try
            ' The sort clause comes after the WHERE on the ID. It only changes the result if
            ' several rows share that ID.
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID ORDER BY " & OrderByTerm(strOrderBy)
            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                sCmd.Parameters.AddWithValue("@DenominationID", intDenominationID)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    datResults = New clsDtPosTillCountDenominations
                    sdaTable.Fill(datResults)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return datResults
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDsPosTillCountDenominations"/>.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <returns>A filled instance of <see cref="clsDsPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection _
    ) As clsDsPosTillCountDenominations
        Dim dsResults As clsDsPosTillCountDenominations
        Try
            ' Every row is read, with no filter or sort.
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                Using sdaTable As New SqlDataAdapter(sCmd)
                    dsResults = New clsDsPosTillCountDenominations
                    ' Fill writes into the data set table named "PosTillCountDenominations". If a
                    ' table by that name exists the rows go there; otherwise a new untyped table
                    ' is added.
                    sdaTable.Fill(dsResults, "PosTillCountDenominations")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return dsResults
    End Function


    ''' <summary>Returns a filled instance of <see cref="clsDsPosTillCountDenominations"/>.</summary>
    ''' <param name="strOrderBy">A SQL ORDER BY clause, or <c>Nothing</c> or empty string for no sort order.</param>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <returns>A filled instance of <see cref="clsDsPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection _
    ) As clsDsPosTillCountDenominations
        Dim dsResults As clsDsPosTillCountDenominations
        Try
            ' strOrderBy is appended exactly as written and must be a valid SQL sort list.
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] ORDER BY " & OrderByTerm(strOrderBy)
            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                Using sdaTable As New SqlDataAdapter(sCmd)
                    dsResults = New clsDsPosTillCountDenominations
                    ' The table name must match the data set's table so that the rows land in it.
                    sdaTable.Fill(dsResults, "PosTillCountDenominations")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return dsResults
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDsPosTillCountDenominations"/>.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria.</param>
    ''' <returns>A filled instance of <see cref="clsDsPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosTillCountDenominations
        Dim dsResults As clsDsPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every value, strings included, is compared with =.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters every row is returned.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    dsResults = New clsDsPosTillCountDenominations
                    ' The table name must match the data set's table so that the rows land in it.
                    sdaTable.Fill(dsResults, "PosTillCountDenominations")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return dsResults
    End Function


    ''' <summary>Returns a filled instance of <see cref="clsDsPosTillCountDenominations"/>.</summary>
    ''' <param name="strOrderBy">A SQL ORDER BY clause, or <c>Nothing</c> or empty string for no sort order.</param>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria.</param>
    ''' <returns>A filled instance of <see cref="clsDsPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosTillCountDenominations
        Dim dsResults As clsDsPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every value, strings included, is compared with =.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY is appended after the WHERE clause, exactly as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    dsResults = New clsDsPosTillCountDenominations
                    sdaTable.Fill(dsResults, "PosTillCountDenominations")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return dsResults
    End Function

    ''' <summary>Returns a filled instance of <see cref="clsDsPosTillCountDenominations"/>.</summary>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria. Use LIKE operator for string SqlParameters (i.e. where .Value is a String).</param>
    ''' <returns>A filled instance of <see cref="clsDsPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataSetLike( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosTillCountDenominations
        Dim dsResults As clsDsPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE with % and _ as wildcards. Other types use =.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters every row is returned.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    dsResults = New clsDsPosTillCountDenominations
                    sdaTable.Fill(dsResults, "PosTillCountDenominations")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return dsResults
    End Function


    ''' <summary>Returns a filled instance of <see cref="clsDsPosTillCountDenominations"/>.</summary>
    ''' <param name="strOrderBy">A SQL ORDER BY clause, or <c>Nothing</c> or empty string for no sort order.</param>
    ''' <param name="scConnection">A connection to the database to use to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters specifying search criteria. Use LIKE operator for string SqlParameters (i.e. where .Value is a String).</param>
    ''' <returns>A filled instance of <see cref="clsDsPosTillCountDenominations"/>.</returns>
    Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsPosTillCountDenominations
        Dim dsResults As clsDsPosTillCountDenominations
        Try
            Dim astrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values use LIKE with % and _ as wildcards. Other types use =.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY is appended after the WHERE clause, exactly as given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sCmd As New SqlCommand(strSQL, scConnection)
                sCmd.CommandTimeout = 30
                ' Each SqlParameter must not already belong to another command.
                sCmd.Parameters.AddRange(aspParams)

                Using sdaTable As New SqlDataAdapter(sCmd)
                    dsResults = New clsDsPosTillCountDenominations
                    ' The table name must match the data set's table so that the rows land in it.
                    sdaTable.Fill(dsResults, "PosTillCountDenominations")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosTillCountDenominations.GetDataSet: Error retrieving data from table ""PosTillCountDenominations"": " & exError.Message, exError)
        End Try
        Return dsResults
    End Function

End Class
