Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosSafeDrop

    ''' <summary>
    ''' Returns data in a <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object with a matching <see cref="SafeDropGuid">SafeDropGuid</see>
    ''' sorted by the specified columns.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="System.String">String</see> containing the comma delimited list of column names.
    ''' The column names can be published properties, or column names.  Use column names if the sort should take place on the database server
    ''' instead of in memory. e.g. <c>"Property1, Property2 DESC, Property3 ASC"</c>.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="guidSafeDropGuid">A <see cref="Guid">Guid</see> containing the <see cref="SafeDropGuid">SafeDropGuid</see> value
    ''' of the rows to be retrieved in no particular order.</param>
    ''' <returns>A <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If <paramref name="strOrderBy"/> is <see cref="String.Empty">Empty</see>, the rows are returned in no particular order.  If the
    ''' method executed successfully but no matching rows were located, the <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Table(0).Rows.Count</see> will be set to zero.)</remarks>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal guidSafeDropGuid As Guid) As clsDsPosSafeDrop

        Dim strSqlStatement As String
        Dim dsResult As clsDsPosSafeDrop

        ' Everything in the Try block, including the sort check and the SQL, fails as one wrapped
        ' ApplicationException.
        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop] " & _
                "WHERE [SafeDropGuid] = @SafeDropGuid"

            ' Nothing, an empty string or whitespace alone all skip the ORDER BY. Any other list
            ' must consist only of column names, each with an optional ASC or DESC.
            ' "[SafeDropDate] DESC, SafeDropAmount" passes; a list containing a quote, semicolon,
            ' dash or parenthesis is rejected. The accepted text goes to the server unchanged, so
            ' the server must recognise every name in it as a column of PosSafeDrop or the query
            ' fails.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then
                'Only column names, brackets, commas and sort keywords are allowed in the sort list
                If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                    ' This exception is raised inside the Try block. The general Catch below
                    ' therefore wraps it, and the caller receives it as the inner exception of a
                    ' second ApplicationException, not on its own.
                    Throw New ApplicationException("Invalid sort list: " & strOrderBy)
                End If
                ' The sort list is appended after the WHERE clause, which SQL requires. The key
                ' filter and the sort therefore always apply together.
                strSqlStatement &= " ORDER BY " & strOrderBy
            End If

            ' This overload takes no transaction, so it cannot be used on a connection that has a
            ' pending transaction.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)

                ' The timeout is 30 seconds. A query that runs longer raises a SqlException, which
                ' the Catch below wraps.
                scmSqlCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type UniqueIdentifier from the Guid value. The name
                ' must match the @SafeDropGuid placeholder in the statement above.
                scmSqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    dsResult = New clsDsPosSafeDrop
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. The name "PosSafeDrop" sends the rows
                    ' into the table of that name in the data set, and Fill adds such a table if
                    ' none exists. When no row matches, the table is still present but has no
                    ' rows.
                    sdaSqlDataAdapter.Fill(dsResult, "PosSafeDrop")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is passed on as it is, so the general handler below never turns
            ' it into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure is rethrown as an ApplicationException, with the original kept
            ' as the inner exception. This includes the sort-list check, a timeout and a bad
            ' connection.
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataSet: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        ' This line is reached only when Fill completed, because both Catch blocks throw. dsResult
        ' is therefore always assigned here.
        Return dsResult

    End Function

    ''' <summary>
    ''' Returns the single <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object with a matching
    ''' <see cref="SafeDropGuid">SafeDropGuid</see> index value.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="guidSafeDropGuid">A <see cref="Guid">Guid</see> containing the <see cref="SafeDropGuid">SafeDropGuid</see>
    ''' index value of the row to be retrieved.</param>
    ''' <returns>A <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching row was located, the
    ''' <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Table(0).Rows.Count</see> will be set to zero.)</remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal guidSafeDropGuid As Guid) As clsDsPosSafeDrop

        Dim strSqlStatement As String
        Dim dsResult As clsDsPosSafeDrop

        ' Every row whose SafeDropGuid equals the argument is loaded. A Guid that matches nothing
        ' yields a data set whose PosSafeDrop table is empty, not Nothing.
        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop] " & _
                "WHERE [SafeDropGuid] = @SafeDropGuid"
            ' This command has no transaction, so it cannot run on a connection with a pending
            ' transaction.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)

                scmSqlCommand.CommandTimeout = 30

                ' As in GetDataSetSort, the Guid is sent typed as UniqueIdentifier under the name
                ' used in the WHERE clause.
                scmSqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    dsResult = New clsDsPosSafeDrop
                    sdaSqlDataAdapter.Fill(dsResult, "PosSafeDrop")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This is passed on unwrapped, as in GetDataSetSort.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        ' This line is reached only after a successful Fill, so dsResult is never Nothing here.
        Return dsResult

    End Function

    ''' <summary>
    ''' Returns the single <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object with specified <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">an Array of <see cref="SqlParameter">SqlParameter</see> objects containing
    ''' the parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching row was located, the
    ''' <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Table(0).Rows.Count</see> will be set to zero.)  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value.</remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop

        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)
        Dim dsResult As clsDsPosSafeDrop

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' Every name is checked before the command is built. A single name without a leading
            ' '@' aborts the whole call, and that error reaches the caller wrapped by the Catch
            ' below.
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, so "@SafeDropUser" becomes
                ' "[SafeDropUser] = @SafeDropUser". The text after the '@' is used in brackets as
                ' the column name, so it must spell a column of PosSafeDrop exactly.
                alParams.Add("[" & sprParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & sprParam.ParameterName)
            Next
            ' With an empty parameter array no WHERE clause is added, and every row of PosSafeDrop
            ' is returned. Two parameters give "WHERE [SafeDropUser] = @SafeDropUser AND
            ' [SafeDropTerminal] = @SafeDropTerminal", so a row must satisfy all of them.
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' This command carries no transaction, as in the other GetRecord overload.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)

                scmSqlCommand.CommandTimeout = 30

                ' These are the caller's own SqlParameter objects, attached to this command. The
                ' WHERE text was built from the same names, so every placeholder has a parameter
                ' of the same name.
                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    dsResult = New clsDsPosSafeDrop
                    ' With no parameters this loads the whole table. With parameters it loads
                    ' every row meeting all the conditions, which may be more than one despite the
                    ' method name.
                    sdaSqlDataAdapter.Fill(dsResult, "PosSafeDrop")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        Return dsResult

    End Function

    ''' <summary>
    ''' Returns the single <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object that is matched approximately by specified <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">an Array of <see cref="SqlParameter">SqlParameter</see> objects containing
    ''' the parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching row was located, the
    ''' <see cref="clsDsPosSafeDrop">clsDsPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Table(0).Rows.Count</see> will be set to zero.)  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value.</remarks>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSafeDrop

        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)
        Dim dsResult As clsDsPosSafeDrop

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' The names are checked as in GetRecord. Unlike GetRecord, each value's type below
            ' decides whether its condition uses LIKE or "=".
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                ' Only a value whose runtime type is String is compared with LIKE. Any wildcard
                ' comes from the value itself: "A%" matches every value starting with A, and a
                ' value without wildcards must match the whole column value. An underscore or
                ' square bracket in the value is read by SQL Server as a pattern character, not a
                ' literal. Guid, numeric, date and DBNull.Value values fall through to "=".
                If TypeOf (sprParam.Value) Is String Then
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & sprParam.ParameterName)
                Else
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & sprParam.ParameterName)
                End If
            Next
            ' An empty parameter array again removes the WHERE clause, and every row of
            ' PosSafeDrop is returned.
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' This command carries no transaction, as in the GetRecord overloads.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection)

                scmSqlCommand.CommandTimeout = 30

                ' The WHERE text was built from these same parameter objects, so the names line up
                ' one for one.
                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    dsResult = New clsDsPosSafeDrop
                    sdaSqlDataAdapter.Fill(dsResult, "PosSafeDrop")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetRecord: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        Return dsResult

    End Function

    ''' <summary>
    ''' Returns a single <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> object containing the first available data row.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlClient.SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <returns>A <see cref="DataRow">DataRow</see> object containing the requested data, or <see cref="Nothing">Nothing</see> if no rows were found.  This object
    ''' can be directly cast to an <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop">clsDbPosSafeDrop.clsDrPosSafeDrop</see> object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if the method encounters an error.</exception>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDrPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim drResult As clsDrPosSafeDrop

        ' drResult stays Nothing when the table is empty, which is how callers tell that no row
        ' was found.
        drResult = Nothing

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' If scConnection has a pending transaction, stTransaction must be that transaction,
            ' because SqlCommand will not run on such a connection without it. Pass Nothing only
            ' when no transaction is open.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Use a "using" block so that the data table is automatically disposed.
                    'This ensures that any other SqlDataAdapter reading a table with a dependency on this table and thus
                    'hooked into the DataTable's events will unhook themselves so memory will not leak.

                    'Load the data Into the datatable
                    Using dtTemp As clsDtPosSafeDrop = New clsDtPosSafeDrop
                        ' The whole PosSafeDrop table is read into memory here, even though only
                        ' the first row is kept.
                        sdaSqlDataAdapter.Fill(dtTemp)

                        If dtTemp.Rows.Count > 0 Then
                            ' With no ORDER BY, the server decides which matching row comes first,
                            ' so with several rows in the table any one of them may be returned.
                            ' The cast relies on clsDtPosSafeDrop creating clsDrPosSafeDrop rows.
                            ' If it did not, the InvalidCastException would be wrapped like any
                            ' other error.
                            drResult = CType(dtTemp.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the first available <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> object containing the
    ''' given <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects containing the
    ''' parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="DataRow">DataRow</see> object containing the requested data, or <see cref="Nothing">Nothing</see> if no rows were found.  This object
    ''' can be directly cast to an <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop">clsDrPosSafeDrop</see> object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if the method encounters an error.</exception>
    ''' <remarks>If no rows match the given parameters, <see cref="Nothing">Nothing</see> is returned.  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value."</remarks>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)
        Dim drResult As clsDrPosSafeDrop

        ' drResult stays Nothing when nothing matches the parameters.
        drResult = Nothing

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' The names are checked and conditions built as in GetRecord, using "=" for every
            ' value.
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                alParams.Add("[" & sprParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & sprParam.ParameterName)
            Next
            ' Without parameters this returns the first row of the whole table, the same as the
            ' overload without a parameter array.
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' The transaction has the same rule as in the first GetDataRow: if the connection has
            ' a pending transaction, stTransaction must be that transaction.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Use a "using" block so that the data table is automatically disposed.
                    'This ensures that any other SqlDataAdapter reading a table with a dependency on this table and thus
                    'hooked into the DataTable's events will unhook themselves so memory will not leak.

                    'Load the data Into the datatable
                    Using dtTemp As clsDtPosSafeDrop = New clsDtPosSafeDrop
                        sdaSqlDataAdapter.Fill(dtTemp)

                        If dtTemp.Rows.Count > 0 Then
                            ' When several rows match, all of them are loaded but only the first
                            ' is returned, and its order is not defined. GetDataTable returns
                            ' every match.
                            drResult = CType(dtTemp.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the first available <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> object that approximately matches the given
    ''' <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects containing the
    ''' parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="DataRow">DataRow</see> object containing the requested data, or <see cref="Nothing">Nothing</see> if no rows were found.  This object
    ''' can be directly cast to an <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop">clsDrPosSafeDrop</see> object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if the method encounters an error.</exception>
    ''' <remarks>If no rows match the given parameters, <see cref="Nothing">Nothing</see> is returned.  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value."</remarks>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)
        Dim drResult As clsDrPosSafeDrop

        drResult = Nothing

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' The names are checked before any SQL is sent; a missing '@' aborts the call, and the
            ' error is wrapped below.
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                ' String values become LIKE patterns here, as in GetRecordLike. All other values
                ' compare with "=".
                If TypeOf (sprParam.Value) Is String Then
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & sprParam.ParameterName)
                Else
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & sprParam.ParameterName)
                End If
            Next
            ' An empty parameter array leaves the table unfiltered, so the first row of
            ' PosSafeDrop is returned.
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' The transaction has the same rule as in the other GetDataRow overloads.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Use a "using" block so that the data table is automatically disposed.
                    'This ensures that any other SqlDataAdapter reading a table with a dependency on this table and thus
                    'hooked into the DataTable's events will unhook themselves so memory will not leak.

                    'Load the data Into the datatable
                    Using dtTemp As clsDtPosSafeDrop = New clsDtPosSafeDrop
                        sdaSqlDataAdapter.Fill(dtTemp)

                        If dtTemp.Rows.Count > 0 Then
                            ' Only the first of possibly many rows matched by the patterns is
                            ' returned, in an order the server chooses. A broad pattern such as
                            ' "%" matches every non-null value of that column.
                            drResult = CType(dtTemp.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the single <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> object with a matching
    ''' <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop.SafeDropGuid">clsDrPosSafeDrop.SafeDropGuid</see> index value.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="guidSafeDropGuid">A <see cref="Guid">Guid</see> containing the <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop.SafeDropGuid">clsDrPosSafeDrop.SafeDropGuid</see>
    ''' index value of the row to be retrieved.</param>
    ''' <returns>A <see cref="DataRow">DataRow</see> object containing the requested data, or <see cref="Nothing">Nothing</see> if no rows were found.  This object
    ''' can be directly cast to a <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop">clsDrPosSafeDrop</see> object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if the method encounters an error.</exception>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidSafeDropGuid As Guid) As clsDrPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim drResult As clsDrPosSafeDrop

        ' drResult stays Nothing when no row has this SafeDropGuid.
        drResult = Nothing

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop] " & _
                "WHERE [SafeDropGuid] = @SafeDropGuid"
            ' The transaction rule is the same as in the other GetDataRow overloads.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                ' The key is passed as a typed Guid parameter, never as text in the statement.
                scmSqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Use a "using" block so that the data table is automatically disposed.
                    'This ensures that any other SqlDataAdapter reading a table with a dependency on this table and thus
                    'hooked into the DataTable's events will unhook themselves so memory will not leak.

                    'Load the data Into the datatable
                    Using dtTemp As clsDtPosSafeDrop = New clsDtPosSafeDrop
                        sdaSqlDataAdapter.Fill(dtTemp)

                        If dtTemp.Rows.Count > 0 Then
                            ' Whether SafeDropGuid alone can match more than one row is not
                            ' enforced here. Only the first row loaded is returned.
                            drResult = CType(dtTemp.Rows(0), clsDrPosSafeDrop)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataRow: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the mulitple <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> objects.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <returns>A <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsClsDtPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching rows were located, the
    ''' <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDtPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Rows.Count</see> will be set to zero.)</remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDtPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' With no WHERE clause, every row of PosSafeDrop is loaded, inside stTransaction if
            ' one is given.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Load the data Into the datatable
                    GetDataTable = New clsDtPosSafeDrop
                    ' The function name is assigned before Fill runs. If Fill throws, the caller
                    ' receives the wrapped exception, never the partly filled table.
                    sdaSqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the mulitple <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> objects sorted by the
    ''' specified columns.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="String">String</see> containing the comma delimited list of column names.
    ''' The column names can be published properties, or column names.  Use column names if the sort should take place on the database server
    ''' instead of in memory. e.g. <c>"Property1, Property2 DESC, Property3 ASC"</c>.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <returns>A <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsClsDtPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If <paramref name="strOrderBy"/> is <see cref="String.Empty">Empty</see>, the rows are returned in no particular order.  If the
    ''' method executed successfully but no matching rows were located, the
    ''' <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDtPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Rows.Count</see> will be set to zero.)</remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDtPosSafeDrop

        Dim strSqlStatement As String

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"

            ' Nothing, an empty string or whitespace skips sorting. Other text must pass the same
            ' character check as in GetDataSetSort, or the wrapped "Invalid sort list" error is
            ' thrown.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then
                'Only column names, brackets, commas and sort keywords are allowed in the sort list
                If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                    Throw New ApplicationException("Invalid sort list: " & strOrderBy)
                End If
                ' Here the sort list is the whole tail of the statement. The server sorts the
                ' rows, and the table receives them in that order.
                strSqlStatement &= " ORDER BY " & strOrderBy
            End If

            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Load the data Into the datatable
                    GetDataTableSort = New clsDtPosSafeDrop
                    ' The rows are added to the table in the order the server returns them. A
                    ' later sort or view on the table can still reorder them.
                    sdaSqlDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the mulitple <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> objects
    ''' with the given <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">an Array of <see cref="SqlParameter">SqlParameter</see> objects containing
    ''' the parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsClsDtPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching rows were located, the
    ''' <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDtPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Rows.Count</see> will be set to zero.)  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value.</remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' The names are checked and conditions built as in GetRecord; every value is compared
            ' with "=".
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                alParams.Add("[" & sprParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & sprParam.ParameterName)
            Next
            ' With no parameters, this overload returns the whole table, the same as GetDataTable
            ' without a parameter array.
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' If a transaction is pending on scConnection, stTransaction must be that transaction.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Load the data Into the datatable
                    GetDataTable = New clsDtPosSafeDrop
                    ' As above, the function's return value is only observed when Fill succeeds,
                    ' because every failure is rethrown.
                    sdaSqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the mulitple <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> objects
    ''' with the given <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values sorted by the
    ''' specified columns.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="System.String">String</see> containing the comma delimited list of column names.
    ''' The column names can be published properties, or column names.  Use column names if the sort should take place on the database server
    ''' instead of in memory. e.g. <c>"Property1, Property2 DESC, Property3 ASC"</c>.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">an Array of <see cref="SqlParameter">SqlParameter</see> objects containing
    ''' the parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsClsDtPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching rows were located, the
    ''' <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDtPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Rows.Count</see> will be set to zero.)  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value.</remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' The "=" conditions are built from the parameter names first. The ORDER BY is added
            ' afterwards.
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                alParams.Add("[" & sprParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & sprParam.ParameterName)
            Next
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' The sort list is checked only after the filter is built, and it always follows the
            ' WHERE clause. A rejected list aborts the call before any query is sent.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then
                'Only column names, brackets, commas and sort keywords are allowed in the sort list
                If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                    Throw New ApplicationException("Invalid sort list: " & strOrderBy)
                End If
                ' The ORDER BY must come after the WHERE text. Building the sort first would
                ' produce a statement the server rejects.
                strSqlStatement &= " ORDER BY " & strOrderBy
            End If

            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                ' Parameters are attached after the full text is built. The sort list never
                ' contains placeholders, so only the WHERE names need matching.
                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Load the data Into the datatable
                    GetDataTableSort = New clsDtPosSafeDrop
                    sdaSqlDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the mulitple <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> objects
    ''' that approximately match the given <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">an Array of <see cref="SqlParameter">SqlParameter</see> objects containing
    ''' the parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsClsDtPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching rows were located, the
    ''' <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDtPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Rows.Count</see> will be set to zero.)  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value.</remarks>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' The names are checked as in GetRecordLike. The value's type below decides between
            ' LIKE and "=".
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                ' Only String values use LIKE, with wildcards taken from the value. For example,
                ' "%1" matches values ending in 1. DBNull.Value and non-string values use "=".
                If TypeOf (sprParam.Value) Is String Then
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & sprParam.ParameterName)
                Else
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & sprParam.ParameterName)
                End If
            Next
            ' An empty parameter array returns every row, because no WHERE clause is added.
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' The same transaction rule applies as in GetDataTable.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Load the data Into the datatable
                    GetDataTableLike = New clsDtPosSafeDrop
                    ' The function name is assigned before Fill runs; on failure only the wrapped
                    ' exception reaches the caller.
                    sdaSqlDataAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the mulitple <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> objects
    ''' that approximately match the given <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> values sorted by the
    ''' specified columns.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="System.String">String</see> containing the comma delimited list of column names.
    ''' The column names can be published properties, or column names.  Use column names if the sort should take place on the database server
    ''' instead of in memory. e.g. <c>"Property1, Property2 DESC, Property3 ASC"</c>.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="aspParams">an Array of <see cref="SqlParameter">SqlParameter</see> objects containing
    ''' the parameter names and values of the row(s) to be retrieved.</param>
    ''' <returns>A <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsClsDtPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching rows were located, the
    ''' <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDtPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Rows.Count</see> will be set to zero.)  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value.</remarks>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String
        Dim sprParam As SqlParameter
        Dim alParams As New List(Of String)

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop]"
            ' The LIKE and "=" conditions are built exactly as in GetDataTableLike. The sort list
            ' is handled afterwards.
            For Each sprParam In aspParams
                'Precede the column name with the @ character used for params
                'to build a param list for use in the WHERE clause
                If sprParam.ParameterName.StartsWith("@") = False _
                        Then
                    'the name did not include the parameter symbol, which
                    'we'll require in the calling procedure for clarity
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & sprParam.ParameterName)
                End If

                ' A String value is a LIKE pattern here too, so '%', '_' and '[' in it act as
                ' wildcards.
                If TypeOf (sprParam.Value) Is String Then
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & sprParam.ParameterName)
                Else
                    alParams.Add("[" & sprParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & sprParam.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(alParams.ToArray(), _
                    " AND ")
            End If

            ' Nothing, empty or whitespace skips the sort. Any other list must pass the same
            ' character check, and a failure reaches the caller wrapped by the Catch below.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then
                'Only column names, brackets, commas and sort keywords are allowed in the sort list
                If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                    Throw New ApplicationException("Invalid sort list: " & strOrderBy)
                End If
                ' This must stay after the WHERE clause, because SQL requires ORDER BY to come
                ' last.
                strSqlStatement &= " ORDER BY " & strOrderBy
            End If

            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                ' The WHERE text was built from these same objects, so each placeholder has
                ' exactly one matching parameter.
                scmSqlCommand.Parameters.AddRange(aspParams)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Load the data Into the datatable
                    GetDataTableLikeSort = New clsDtPosSafeDrop
                    sdaSqlDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the mulitple <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDbPosSafeDrop.clsDtPosSafeDrop</see> objects
    ''' with a matching <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop.SafeDropGuid">clsDrPosSafeDrop.SafeDropGuid</see> index value.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection">SqlConnection</see> object to use to connect to the database.</param>
    ''' <param name="guidSafeDropGuid">A <see cref="Guid">Guid</see> containing the <see cref="clsDbPosSafeDrop.clsDrPosSafeDrop.SafeDropGuid">clsDrPosSafeDrop.SafeDropGuid</see>
    ''' index value of the row to be retrieved.</param>
    ''' <returns>A <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsClsDtPosSafeDrop</see> object containing the requested data.</returns>
    ''' <remarks>If the method executed successfully but no matching rows were located, the
    ''' <see cref="clsDbPosSafeDrop.clsDtPosSafeDrop">clsDtPosSafeDrop</see> object will be empty
    ''' (<see cref="DataTable.Rows">.Rows.Count</see> will be set to zero.)  Any 
    ''' <see cref="SqlTypes.SqlString">SqlString</see> values containing <see cref="String.Empty">String.Empty
    ''' </see> must be replaced with <see cref="DBNull.Value">DBNull.Value</see> to be compared to a <see cref="SqlTypes.SqlString">SqlString</see>
    ''' that is not assigned a value.</remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidSafeDropGuid As Guid) As clsDtPosSafeDrop

        'Holds the SQL statement to be executed
        Dim strSqlStatement As String

        Try
            'The SQL statement used to retrieve the result set
            strSqlStatement = "SELECT " & _
                "[SafeDropGuid], " & _
                "[SafeDropDate], " & _
                "[SafeDropShiftID], " & _
                "[SafeDropUser], " & _
                "[SafeDropTerminal], " & _
                "[SafeDropAmount] " & _
                "FROM [PosSafeDrop] " & _
                "WHERE [SafeDropGuid] = @SafeDropGuid"
            ' This uses the same key filter as the GetDataRow overload that takes a Guid, but it
            ' returns every matching row instead of only the first.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scmSqlCommand.CommandTimeout = 30

                ' The Guid is sent as a typed parameter whose name matches the placeholder in the
                ' statement.
                scmSqlCommand.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                'Create the SqlDataAdapter to load the result set
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)

                    'Load the data Into the datatable
                    GetDataTable = New clsDtPosSafeDrop
                    ' A Guid that matches nothing returns an empty table, not Nothing.
                    sdaSqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.GetDataTable: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Function

End Class
