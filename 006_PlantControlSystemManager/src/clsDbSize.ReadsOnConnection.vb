Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSize
    ''' <summary>Finds and returns a ClsDSSize.ClsDRSize for data rows.</summary>
    ''' <returns>A clsDbSize.clsDrSize instance for the row found in the data table, or Nothing if not found.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error finding the data row.</exception>
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbSize.clsDrSize
        ' Stays Nothing when no row matches, which is how callers tell "not found" apart from a
        ' failure, since failures always throw.
        Dim drThis As clsDbSize.clsDrSize = Nothing 'Data row to be returned
        ' Fill opens the connection if it is closed and closes it again afterward. An already open
        ' connection is left open, so the caller keeps ownership of it.
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' One clause per parameter, joined with AND, so every condition must hold. With no
            ' parameters there is no WHERE, and only the first row of the whole table is kept.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            ' These same SqlParameter objects are added to the command below. ADO.NET lets a
            ' parameter belong to only one command's collection, so callers pass new instances on
            ' each call.
            For Each sp In aspParams
                ' The leading '@' is required because one name serves as the SQL placeholder and,
                ' once stripped, as the column name. This exception is caught below and wrapped,
                ' so callers see it as the InnerException.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only String values get LIKE. Numbers, booleans, Nothing and DBNull take the "="
                ' branch. No wildcard is added here, so a % or _ must already be in the value.
                If TypeOf sp.Value Is String Then
                    ' Trim strips '@' from both ends, so "@fldSizeDescription" with value "Lar%"
                    ' gives "[fldSizeDescription] LIKE @fldSizeDescription".
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "LIKE " & sp.ParameterName)
                Else
                    ' Two parameters, one numeric and one string, give "[fldSizeValue] =
                    ' @fldSizeValue AND [fldSizeDescription] LIKE @fldSizeDescription".
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "= " & sp.ParameterName)
                End If
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate SqlDataAdapter object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    Using dtThis As New clsDbSize.clsDtSize

                        'Fill the data table with data from the SqlDataAdapter object
                        daThisDataAdapter.Fill(dtThis)

                        'If the data table contains a record, put it into the data 
                        '  row object to be returned to the calling routine.
                        If dtThis.Rows.Count > 0 Then drThis = DirectCast(dtThis.Rows(0), clsDbSize.clsDrSize)

                    End Using 'dtThis
                End Using 'daThisDataAdapater
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Must stay before the general catch, so a thread abort passes through unchanged
            ' instead of being wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the '@' check above, and keeps the original as
            ' InnerException.
            Throw New ApplicationException("clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' When several rows match, only the first is kept, in whatever order SQL Server returned
        ' them, because this query has no ORDER BY.
        Return drThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDRSize for data rows.</summary>
    ''' <returns>A clsDbSize.clsDrSize instance for the row found in the data table, or nothing if not found.</returns>
    ''' <remarks>Returns Nothing if no record matching the arguments was found in the table.</remarks>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, ByVal lngfldSizeID As Long) As clsDbSize.clsDrSize
        ' Nothing here means no row has this ID.
        Dim drThis As clsDbSize.clsDrSize = Nothing 'Data row to be returned
        ' AddWithValue below infers SqlDbType.BigInt from the Long argument.
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size] " _
                                 & "WHERE [fldSizeID] = @fldSizeID"

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                'Instantiate SqlDataAdapter object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    Using dtThis As New clsDbSize.clsDtSize

                        'Fill the data table with data from the SqlDataAdapter object
                        daThisDataAdapter.Fill(dtThis)

                        'If the data table contains a record, put it into the data 
                        '  row object to be returned to the calling routine.
                        If dtThis.Rows.Count > 0 Then drThis = DirectCast(dtThis.Rows(0), clsDbSize.clsDrSize)

                    End Using 'dtThis
                End Using 'daThisDataAdapater
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so the abort is not wrapped; keep this catch first.
            Throw
        Catch ex As Exception
            ' Any SQL or connection error reaches the caller as an ApplicationException with the
            ' original as InnerException.
            Throw New ApplicationException("clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Only the first row is kept, so at most one row is returned even if more share the ID.
        Return drThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing all data from the table.</summary>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table, unsorted.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTable(scConnection As SqlConnection) As clsDbSize.clsDtSize
        ' The table is returned undisposed and the caller owns it.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        ' A CommandTimeout of 30 seconds equals the SqlCommand default. Raising it is the setting
        ' to change for slow reads.
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)
                End Using 'daThisDataAdapater
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' On success this is an empty table, never Nothing, when the Size table has no rows.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing all data from the table.</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause for sorting the data. (Optional)</param>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table sorted by the strOrderBy clause.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection) As clsDbSize.clsDtSize
        ' Nothing only if an exception is thrown, and then this value is never returned.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        ' The pattern admits column names, each with an optional ASC or DESC, e.g.
        ' "[fldSizeValue] DESC, fldSizeDescription". Quotes, semicolons, dashes and parentheses
        ' are refused. The clause is spliced into the SQL text because column names cannot be
        ' passed as parameters. Nothing skips the check, since AndAlso stops at the first test.
        Try
            'Allow only column names, brackets and sort keywords in the ORDER BY clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size] " _
                                 & "ORDER BY " & OrderByTerm(strOrderBy)

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)
                End Using 'daThisDataAdapater
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Keep ahead of the general catch so aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' A refused ORDER BY clause also ends up here and becomes the InnerException of this
            ' wrapper.
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Rows come back in the order given by strOrderBy.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing matching data from the table.</summary>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table which match the aspParams arguments, unsorted.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbSize.clsDtSize
        ' The caller owns and disposes the returned table.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' Unlike the Like variants, every value here uses "=", so a % in a string value is
            ' matched literally rather than as a wildcard.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                ' Without the '@' the stripped column name and the placeholder would not line up.
                ' The check runs before any SQL is sent.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' "@fldSizeActive" yields "[fldSizeActive] = @fldSizeActive".
                lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                              & "= " & sp.ParameterName)
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' An empty table, not Nothing, when no row matches. With no parameters, all rows are
        ' returned.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing matching data from the table.</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause for sorting the data. (Optional)</param>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table which match the aspParams arguments, sorted by the strOrderBy clause.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbSize.clsDtSize
        ' Nothing only on the throwing paths, and those never reach the Return.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        ' The ORDER BY pattern check runs before the WHERE clauses are built, so a bad clause
        ' fails without touching the database.
        Try
            'Allow only column names, brackets and sort keywords in the ORDER BY clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' Every value uses "=". For wildcard matching on strings, GetDataTableLikeSort is the
            ' variant that emits LIKE.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' ORDER BY is appended after the joined WHERE clauses, because SQL requires it to
                ' come last.
                lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                              & "= " & sp.ParameterName)
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Add "ORDER BY" clause to SQL statement
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Keep this catch ahead of the general one.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Sorted by strOrderBy and filtered by all parameters with AND.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing matching data from the table.</summary>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table which match the aspParams arguments, unsorted.</returns>
    ''' <remarks>When adding arguments to aspParams, if the argument value is a string, you should use a wildcard (such as %) and specify LIKE.
    ''' For example, aspParams.AddWithValue("@fldLastName", strLastName & "%").</remarks>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbSize.clsDtSize
        ' The table is returned undisposed and belongs to the caller.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' With no parameters there is no WHERE and the whole table is returned.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                ' The exception is wrapped by the general catch below.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The branch depends on the runtime type of Value. A number held in a String still
                ' gets LIKE, so its text must match the column under SQL Server's conversion
                ' rules.
                If TypeOf sp.Value Is String Then
                    ' "@fldSizeDescription" with value "Sm%" gives "[fldSizeDescription] LIKE
                    ' @fldSizeDescription", which matches descriptions that start with "Sm".
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "LIKE " & sp.ParameterName)
                Else
                    ' Nothing and DBNull values also land here, since they are not String.
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "= " & sp.ParameterName)
                End If
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' An empty table, not Nothing, when nothing matches.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing matching data from the table.</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause for sorting the data. (Optional)</param>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table which match the aspParams arguments, sorted by the strOrderBy clause.</returns>
    ''' <remarks>When adding arguments to aspParams, if the argument value is a string, you should use a wildcard (such as %) and specify LIKE.
    ''' For example, aspParams.AddWithValue("@fldLastName", strLastName & "%").</remarks>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbSize.clsDtSize
        ' Stays Nothing only when an exception propagates.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        ' The clause is checked first, because it is concatenated into the SQL while values go
        ' through parameters.
        Try
            'Allow only column names, brackets and sort keywords in the ORDER BY clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' Clauses are joined with AND, and ORDER BY is added after them.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' String values get LIKE and all other types get "=". Both kinds can be mixed in
                ' one call.
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "LIKE " & sp.ParameterName)
                Else
                    ' "@fldSizeValue" with a numeric value gives "[fldSizeValue] = @fldSizeValue".
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "= " & sp.ParameterName)
                End If
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Add "ORDER BY" clause to SQL statement
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Keep ahead of the general catch.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Sorted by strOrderBy, filtered with LIKE on strings and "=" on other types.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing matching data from the table.</summary>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table which match the parameters, unsorted.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, ByVal lngfldSizeID As Long) As clsDbSize.clsDtSize
        ' Returns a table rather than a row, so callers get zero rows instead of Nothing when the
        ' ID is absent.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        ' The Long argument becomes a BigInt parameter through AddWithValue.
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size] " _
                                 & "WHERE [fldSizeID] = @fldSizeID"

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Empty, not Nothing, when no row has this ID.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize.ClsDTSize containing matching data from the table.</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause for sorting the data. (Optional)</param>
    ''' <returns>A clsDbSize.clsDtSize instance containing data from the table which match the parameters, sorted by the strOrderBy clause.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, scConnection As SqlConnection, ByVal lngfldSizeID As Long) As clsDbSize.clsDtSize
        ' The caller owns the returned table.
        Dim dtThis As clsDbSize.clsDtSize = Nothing 'Data table to be returned
        ' The ORDER BY is checked here too, even though the ID filter already narrows the result.
        Try
            'Allow only column names, brackets and sort keywords in the ORDER BY clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size] " _
                                 & "WHERE [fldSizeID] = @fldSizeID"

            'Add "ORDER BY" clause to SQL statement
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dtThis = New clsDbSize.clsDtSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dtThis)

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Keep this catch first.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Sorted by strOrderBy within the rows that have this ID.
        Return dtThis
    End Function

    ''' <summary>Returns a ClsDSSize containing all data from the table.</summary>
    ''' <returns>A clsDsSize instance containing data from the table, unsorted.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDsSize
        ' No initial value is needed, because every catch throws and so Return is reached only
        ' after the assignment below.
        Dim dsThis As clsDsSize 'Data set to be returned
        ' Fill with a table name puts the rows into the DataTable named "Size" in the set, and
        ' creates one if none exists by that name.
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dsThis = New clsDsSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dsThis, "Size")
                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped.
            Throw
        Catch ex As Exception
            ' The original error is kept as InnerException.
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' The caller owns and disposes the data set.
        Return dsThis
    End Function

    ''' <summary>Returns a ClsDSSize containing all data from the table.</summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause for sorting the data. (Optional)</param>
    ''' <returns>A clsDsSize instance containing data from the table sorted by the strOrderBy clause.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection) As clsDsSize
        ' Assigned inside the Try, and the catches always throw, so it is set whenever Return
        ' runs.
        Dim dsThis As clsDsSize 'Data set to be returned
        ' Nothing skips the pattern check. Any text other than column names, each with an
        ' optional ASC or DESC, is refused before a command is built.
        Try
            'Allow only column names, brackets and sort keywords in the ORDER BY clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size] " _
                                 & "ORDER BY " & OrderByTerm(strOrderBy)

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dsThis = New clsDsSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dsThis, "Size")
                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Keep ahead of the general catch.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Rows are in the "Size" table of the set, sorted by strOrderBy.
        Return dsThis
    End Function

    ''' <summary>Returns a ClsDSSize containing matching data from the table.</summary>
    ''' <returns>A clsDsSize instance containing data from the table which match the aspParams arguments, unsorted.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsSize
        ' Assigned before Return on every path that does not throw.
        Dim dsThis As clsDsSize 'Data set to be returned
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' Equality only, even for strings. Wildcards are compared literally here.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                ' The placeholder and the column name both come from this one name, so the '@'
                ' prefix is required.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                              & "= " & sp.ParameterName)
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dsThis = New clsDsSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dsThis, "Size")

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' With no parameters the set holds the whole table.
        Return dsThis
    End Function

    ''' <summary>Returns a ClsDSSize containing matching data from the table.</summary>
    ''' <returns>A clsDsSize instance containing data from the table which match the aspParams arguments, sorted by the strOrderBy clause.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsSize
        ' Set inside the Try, and each catch throws.
        Dim dsThis As clsDsSize 'Data set to be returned
        ' The clause is validated before anything else, because it is concatenated into the SQL.
        Try
            'Allow only column names, brackets and sort keywords in the ORDER BY clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' Equality clauses are joined with AND, then ORDER BY is appended.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                ' A name without '@' is refused here and reported through the wrapping catch.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                              & "= " & sp.ParameterName)
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Add "ORDER BY" clause to SQL statement
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dsThis = New clsDsSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dsThis, "Size")

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Keep this catch first.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' The caller owns the returned data set.
        Return dsThis
    End Function

    ''' <summary>Returns a ClsDSSize containing matching data from the table.</summary>
    ''' <returns>A clsDsSize instance containing data from the table which match the aspParams arguments, unsorted.</returns>
    ''' <remarks>When adding arguments to aspParams, if the argument value is a string, you should use a wildcard (such as %) and specify LIKE.
    ''' For example, aspParams.AddWithValue("@fldLastName", strLastName & "%").</remarks>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsSize
        ' Reached at Return only after assignment, since every catch throws.
        Dim dsThis As clsDsSize 'Data set to be returned
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' One clause per parameter, joined with AND. With none, the whole table is returned.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' LIKE is used only when Value is a String at run time. Nothing and DBNull take
                ' "=".
                If TypeOf sp.Value Is String Then
                    ' Trimming '@' gives the column name, e.g. "[fldSizeDescription] LIKE
                    ' @fldSizeDescription".
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "= " & sp.ParameterName)
                End If
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dsThis = New clsDsSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dsThis, "Size")

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' Rows are in the set's "Size" table.
        Return dsThis
    End Function

    ''' <summary>Returns a ClsDSSize containing matching data from the table.</summary>
    ''' <returns>A clsDsSize instance containing data from the table which match the aspParams arguments, sorted by the strOrderBy clause.</returns>
    ''' <remarks>When adding arguments to aspParams, if the argument value is a string, you should use a wildcard (such as %) and specify LIKE.
    ''' For example, aspParams.AddWithValue("@fldLastName", strLastName & "%").</remarks>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsSize
        ' Assigned before any path reaches Return without throwing.
        Dim dsThis As clsDsSize 'Data set to be returned
        ' The sort clause is checked before the filter is built. Nothing skips the check.
        Try
            'Allow only column names, brackets and sort keywords in the ORDER BY clause
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size]"

            ' Clauses are joined with AND, and ORDER BY is appended after them.
            Dim lstrWhere As New List(Of String) 'SQL "WHERE" clauses
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Mixed types are allowed: strings get LIKE, other values get "=".
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] " _
                                  & "= " & sp.ParameterName)
                End If
            Next sp

            'Add "WHERE" clauses to SQL statement if necessary
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            'Add "ORDER BY" clause to SQL statement
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddRange(aspParams)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dsThis = New clsDsSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dsThis, "Size")

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Keep ahead of the general catch.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' The "Size" table is sorted by strOrderBy.
        Return dsThis
    End Function

    ''' <summary>Returns a ClsDSSize containing matching data from the table.</summary>
    ''' <returns>A clsDsSize instance containing data from the table which match the parameters, unsorted.</returns>
    ''' <exception cref="ApplicationException">Thrown if there is an error retrieving the data.</exception>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, ByVal lngfldSizeID As Long) As clsDsSize
        ' Set inside the Try, and each catch throws, so Return never sees it unassigned.
        Dim dsThis As clsDsSize 'Data set to be returned
        ' The set's "Size" table holds zero rows when the ID is absent. AddWithValue sends the
        ' Long as BigInt.
        Try
            'Define SQL statement
            Dim strSql As String = "SELECT [fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " _
                                 & "FROM [Size] " _
                                 & "WHERE [fldSizeID] = @fldSizeID"

            'Instantiate command object
            Using SqlCommand As New SqlClient.SqlCommand(strSql, scConnection)
                'Set the command timeout
                SqlCommand.CommandTimeout = 30

                'Add function arguments to command object's parameters
                SqlCommand.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                'Instantiate the SqlDataAdapater object
                Using daThisDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)

                    'Instantiate data set object
                    dsThis = New clsDsSize

                    'Fill the data table with data from the SqlDataAdapter object
                    daThisDataAdapter.Fill(dsThis, "Size")

                End Using 'daThisDataAdapter 
            End Using 'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so the abort is not wrapped.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex)
        End Try

        ' The caller owns and disposes the data set.
        Return dsThis
    End Function

End Class
