Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosSafeDrop
#Region "Select Functions"

    ''' <summary>
    ''' Gets a single data row from table: PosSafeDrop
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="guidSafeDropGuid">SafeDropGuid</param>
    ''' <returns>clsDrPosSafeDrop if found, Nothing otherwise</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlConnection, guidSafeDropGuid As Guid) As clsDrPosSafeDrop
        ' This stays Nothing when no row matches, so callers must test for Nothing; no error is
        ' raised in that case.
        Dim drRow As clsDrPosSafeDrop = Nothing

        Try
            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop] " & _
                                              "WHERE [SafeDropGuid] = @SafeDropGuid"

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                ' Thirty seconds matches the SqlCommand default. A query that runs longer raises a
                ' SqlException, which the catch below wraps.
                cmdCommand.CommandTimeout = 30 ' seconds

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    Using dtDataTable As New clsDtPosSafeDrop()

                        'fill the DataTable
                        daAdapter.Fill(dtDataTable)

                        'return first row if any
                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first row is returned; any further rows are dropped. The
                            ' cast relies on clsDtPosSafeDrop producing clsDrPosSafeDrop rows.
                            drRow = CType(dtDataTable.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            ' The abort is rethrown untouched so it keeps its own type instead of being wrapped by
            ' the general catch below.
            Throw
        Catch exp As Exception
            ' Every other failure, such as a timeout, a server error or a rejected parameter name,
            ' reaches the caller as an ApplicationException. It carries the method prefix and
            ' keeps the original exception as InnerException.
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Gets all data rows from table: PosSafeDrop
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <returns>clsDtPosSafeDrop filled with all rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTable(scConnection As SqlConnection) As clsDtPosSafeDrop
        ' This is assigned only inside the Try. Any failure throws, so the Return below is reached
        ' only after Fill has run.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop]"

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30 ' seconds

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        ' The table is returned undisposed, and the caller owns it from here on.
        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets all data rows from table: PosSafeDrop sorted by the specified strOrderBy e.g. "f1, f2 DESC, f3"
    ''' </summary>
    ''' <param name="strOrderBy">The sort order e.g. "f1, f2 DESC, f3"</param>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <returns>clsDtPosSafeDrop filled with all rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection) As clsDtPosSafeDrop
        ' This is the sort-only variant: it returns all rows in the order given by the caller's
        ' ORDER BY text once that text passes CheckOrderBy.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'Check the sort order
            CheckOrderBy(strOrderBy)

            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop] ORDER BY " & OrderByTerm(strOrderBy)

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30 ' seconds

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets data rows from table: PosSafeDrop using a WHERE clause
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] = @F2 AND [f3] = @f3</param>
    ''' <returns>clsDtPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTable(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop
        ' This is the exact-match variant. Each parameter becomes one "[column] = @column"
        ' condition, and the same parameter objects are then added to the command.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            ' This holds one condition string per parameter, in the order the parameters were
            ' passed.
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name doubles as the column name. A name without the leading '@'
                ' is rejected here, before any command is built, and reaches the caller wrapped by
                ' the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends, so "@SafeDropUser" becomes "[SafeDropUser] =
                ' @SafeDropUser". The conditions are later joined with AND, so a row must match
                ' every parameter.
                lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                ' With no parameters passed, no WHERE clause is added and every row in the table
                ' comes back.
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets data rows from table: PosSafeDrop using a WHERE clause/sorted by the specified strOrderBy e.g. "f1, f2 DESC, f3"
    ''' </summary>
    ''' <param name="strOrderBy">The sort order e.g. "f1, f2 DESC, f3"</param>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] = @F2 AND [f3] = @f3</param>
    ''' <returns>clsDtPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop
        ' This uses the same exact-match filter as the unsorted overload, with a checked ORDER BY
        ' appended after the WHERE clause.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The '@' rule and column naming are the same as in the unsorted overload.
                lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                ' When no parameters are passed, the result is all rows, still sorted.
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'Add the sort to the command text
            CheckOrderBy(strOrderBy)
            ' ORDER BY has to follow the WHERE clause, so it is appended last. The check just
            ' above throws before any command is created, so a bad sort never reaches the server.
            strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets data rows from table: PosSafeDrop using a WHERE clause
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] LIKE @F2 AND [f3] = @f3</param>
    ''' <returns>clsDtPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTableLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop
        ' This is the pattern variant. String parameters become LIKE conditions and every other
        ' value becomes an equality condition.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values are compared with LIKE, so the caller supplies any wildcards. For
                ' example, "T1%" matches every terminal value starting with T1. A string without
                ' wildcards acts much like equality, except that '_', '%' and '[' inside it still
                ' count as pattern characters. Non-string values, such as a Guid, a date or a
                ' number, use "=".
                If TypeOf spParam.Value Is String Then
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                ' With no parameters, no filter is applied and every row comes back.
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets data rows from table: PosSafeDrop using a WHERE clause/sorted by the specified strOrderBy e.g. "f1, f2 DESC, f3"
    ''' </summary>
    ''' <param name="strOrderBy">The sort order e.g. "f1, f2 DESC, f3"</param>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] LIKE @F2 AND [f3] = @f3</param>
    ''' <returns>clsDtPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop
        ' This combines the pattern filter of GetDataTableLike with a checked ORDER BY.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The LIKE or "=" choice is made per parameter from the runtime type of its Value,
                ' not from the column type.
                If TypeOf spParam.Value Is String Then
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'Add the sort to the command text
            CheckOrderBy(strOrderBy)
            ' The sort goes after the WHERE clause, as SQL requires. A bad sort has already thrown
            ' on the line above.
            strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets a data row from table: PosSafeDrop using a new DataTable object
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="guidSafeDropGuid">SafeDropGuid</param>
    ''' <returns>clsDtPosSafeDrop filled with the row found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTable(scConnection As SqlConnection, guidSafeDropGuid As Guid) As clsDtPosSafeDrop
        ' Unlike GetDataRow, a key that is not found gives an empty table rather than Nothing.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop] " & _
                                              "WHERE [SafeDropGuid] = @SafeDropGuid"

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets a data row from table: PosSafeDrop using a new DataTable object/sorted by the specified strOrderBy e.g. "f1 DESC, f2"
    ''' </summary>
    ''' <param name="strOrderBy">The sort order e.g. "f1 DESC, f2"</param>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="guidSafeDropGuid">SafeDropGuid</param>
    ''' <returns>clsDtPosSafeDrop filled with the row found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, guidSafeDropGuid As Guid) As clsDtPosSafeDrop
        ' The sort is still checked and applied even though rows are filtered by the key.
        Dim dtDataTable As clsDtPosSafeDrop

        Try
            'Check the sort order
            CheckOrderBy(strOrderBy)

            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop] " & _
                                              "WHERE [SafeDropGuid] = @SafeDropGuid " & _
                                              "ORDER BY " & OrderByTerm(strOrderBy)

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                ' This uses the same timeout as every other query in this class.
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'create a new SqlDataAdapter to fill the DataTable
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataTable object
                    dtDataTable = New clsDtPosSafeDrop()

                    'fill the DataTable
                    daAdapter.Fill(dtDataTable)
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dtDataTable
    End Function

    ''' <summary>
    ''' Gets all data rows from the table: PosSafeDrop
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <returns>clsDsPosSafeDrop filled with all rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDsPosSafeDrop
        ' The data set variants mirror the DataTable overloads but return a clsDsPosSafeDrop.
        Dim dsDataSet As clsDsPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop]"

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'create a new SqlDataAdapter to fill the DataSet
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataSet object
                    dsDataSet = New clsDsPosSafeDrop()

                    'fill the DataSet
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets all data rows from the table: PosSafeDrop sorted by the specified strOrderBy e.g. "f1, f2 DESC, f3"
    ''' </summary>
    ''' <param name="strOrderBy">The sort order e.g. "f1, f2 DESC, f3"</param>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <returns>clsDsPosSafeDrop filled with all rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) As clsDsPosSafeDrop
        Dim dsDataSet As clsDsPosSafeDrop

        Try
            'Check the sort order
            CheckOrderBy(strOrderBy)

            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop] ORDER BY " & OrderByTerm(strOrderBy)

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'create a new SqlDataAdapter to fill the DataSet
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataSet object
                    dsDataSet = New clsDsPosSafeDrop()

                    'fill the DataSet
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets data rows from the table: PosSafeDrop using a WHERE clause
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] = @F2 AND [f3] = @f3</param>
    ''' <returns>clsDsPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Dim dsDataSet As clsDsPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The '@' rule and exact-match conditions are the same as in the matching
                ' GetDataTable overload.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                ' No parameters means no WHERE clause, and all rows are returned.
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataSet
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataSet object
                    dsDataSet = New clsDsPosSafeDrop()

                    'fill the DataSet
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets data rows from the table: PosSafeDrop using a WHERE clause/sorted by the specified strOrderBy e.g. "f1, f2 DESC, f3"
    ''' </summary>
    ''' <param name="strOrderBy">The sort order e.g. "f1, f2 DESC, f3"</param>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] = @F2 AND [f3] = @f3</param>
    ''' <returns>clsDsPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Overloads Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Dim dsDataSet As clsDsPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                ' The WHERE clause is added only when parameters are given. ORDER BY is appended
                ' after it either way.
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'Add the sort to the command text
            CheckOrderBy(strOrderBy)
            ' This is reached only if the sort passed the check on the line above.
            strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataSet
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataSet object
                    dsDataSet = New clsDsPosSafeDrop()

                    'fill the DataSet
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets data rows from the table: PosSafeDrop using a WHERE clause
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] LIKE @F2 AND [f3] = @f3</param>
    ''' <returns>clsDsPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Dim dsDataSet As clsDsPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The same per-value rule applies here: strings use LIKE and everything else uses
                ' "=".
                If TypeOf spParam.Value Is String Then
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                ' With no parameters, no filter is applied and every row is loaded into the data
                ' set.
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataSet
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataSet object
                    dsDataSet = New clsDsPosSafeDrop()

                    'fill the DataSet
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets data rows from the table: PosSafeDrop using a WHERE clause/sorted by the specified strOrderBy e.g. "f1, f2 DESC, f3"
    ''' </summary>
    ''' <param name="strOrderBy">The sort order e.g. "f1, f2 DESC, f3"</param>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="aspParams">An array of SqlParameterObjects to select by e.g. WHERE [F2] LIKE @F2 AND [f3] = @f3</param>
    ''' <returns>clsDsPosSafeDrop filled with rows found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop
        Dim dsDataSet As clsDsPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String
            Dim lstrsWhereParam As List(Of String)

            'Parse the array of parameters to create a where clause if any
            lstrsWhereParam = New List(Of String)

            'Start building the command text
            strSqlCommandText = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                "FROM [PosSafeDrop]"

            'Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values here are patterns, so callers wanting an exact string match must
                ' avoid '%', '_' and '[' or use GetDataSetSort.
                If TypeOf spParam.Value Is String Then
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrsWhereParam.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add the WHERE clause to the command text
            If lstrsWhereParam.Count > 0 Then
                strSqlCommandText &= " WHERE " & Join(lstrsWhereParam.ToArray(), " AND ")
            End If

            'Add the sort to the command text
            CheckOrderBy(strOrderBy)
            ' The sort follows the pattern filter, as SQL requires.
            strSqlCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddRange(aspParams)

                'create a new SqlDataAdapter to fill the DataSet
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataSet object
                    dsDataSet = New clsDsPosSafeDrop()

                    'fill the DataSet
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets a single data row from table: PosSafeDrop using a new DataSet object
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection to the Database</param>
    ''' <param name="guidSafeDropGuid">SafeDropGuid</param>
    ''' <returns>clsDsPosSafeDrop filled with the row found</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, guidSafeDropGuid As Guid) As clsDsPosSafeDrop
        ' A key that is not found leaves the data set's "PosSafeDrop" table empty. The data set
        ' itself is still returned, never Nothing.
        Dim dsDataSet As clsDsPosSafeDrop

        Try
            'The Sql command text
            Dim strSqlCommandText As String = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount] " & _
                                              "FROM [PosSafeDrop] " & _
                                              "WHERE [SafeDropGuid] = @SafeDropGuid"

            'create the new SqlCommand object
            Using cmdCommand As New SqlCommand(strSqlCommandText, scConnection)
                cmdCommand.CommandTimeout = 30

                'add the parameters to the SqlParameterCollection of the SqlCommand
                cmdCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'create a new SqlDataAdapter to fill the DataSet
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    'create the new DataSet object
                    dsDataSet = New clsDsPosSafeDrop()

                    'fill the DataSet
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using
            End Using
        Catch exUnhandled As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The failure is wrapped as in the other data set overloads, with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & exp.Message, exp)
        End Try

        Return dsDataSet
    End Function

#End Region

End Class
