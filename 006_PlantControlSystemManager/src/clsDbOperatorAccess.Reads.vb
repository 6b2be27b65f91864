Option Explicit On

Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.clsDbOperatorAccess
Partial Friend NotInheritable Class clsDbOperatorAccess

#Region " Table Methods "

#Region " GetData "

    ' By filter with AND conditions
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrOperatorAccess

        'Initialize the output
        Dim drOutput As clsDrOperatorAccess = Nothing

        ' The name check in the loop throws inside this Try. A bad parameter name therefore
        ' reaches the caller wrapped by the general catch below, before any connection is opened.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            ' Each parameter name doubles as the column name, so "@fldAccessID" becomes
            ' "[fldAccessID] = @fldAccessID". Names must therefore match the table's column names
            ' exactly apart from the "@". Trim strips "@" from both ends of the name. With no
            ' parameters, no WHERE clause is added and every row is read. The same SqlParameter
            ' objects are then added to the command. SqlClient refuses a parameter that already
            ' belongs to another command's collection, so callers need new parameter objects for
            ' each call.
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        Using dtOutput As New clsDtOperatorAccess
                            ' Only the first row is kept. When several rows match and there is no
                            ' ORDER BY, SQL Server does not define which row comes first. When
                            ' nothing matches, drOutput stays Nothing and Nothing is returned
                            ' rather than an exception.
                            loSqlAdapter.Fill(dtOutput)

                            'Take the first row
                            If dtOutput.Rows.Count > 0 Then drOutput = CType(dtOutput.Rows(0), clsDrOperatorAccess)

                        End Using

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so the catch below does not wrap it into an
            ' ApplicationException. Callers and the runtime still see a ThreadAbortException.
            Throw

        Catch ex As Exception

            ' All other failures are wrapped with the method and table name, including connection
            ' errors, SQL errors and bad parameter names. The original exception stays available
            ' as InnerException.
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data row
        Return drOutput

    End Function

    ' By filter with LIKE conditions
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrOperatorAccess

        'Initialize the output
        Dim drOutput As clsDrOperatorAccess = Nothing

        ' A bad parameter name is reported through the general catch, the same as in the
        ' exact-match lookup.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            ' Columns come from the parameter names by the same rule as the exact-match lookup.
            ' Only the comparison operator depends on the value's type.
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                If TypeOf loSqlParameter.Value Is String Then
                    ' String values are compared with LIKE, so the caller puts any % or _
                    ' wildcards in the value itself. A string with no wildcard acts as an exact
                    ' match. Every other value type, numbers included, falls to the equality test
                    ' below.
                    strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & loSqlParameter.ParameterName)
                Else
                    ' DBNull is not a String, so a DBNull value lands here as "= @name". That
                    ' comparison matches no rows under the default ANSI_NULLS setting.
                    strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)
                End If

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        Using dtOutput As New clsDtOperatorAccess
                            loSqlAdapter.Fill(dtOutput)

                            'Take the first row
                            If dtOutput.Rows.Count > 0 Then drOutput = CType(dtOutput.Rows(0), clsDrOperatorAccess)

                        End Using

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Failures are wrapped as in the exact-match lookup, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data row
        Return drOutput

    End Function

    ' By primary key
    Friend Shared Function GetDataRow( _
         ByVal shtfldOperatorCode As Int16 _
        , ByVal lngfldAccessID As Int64 _
    ) As clsDrOperatorAccess

        'Initialize the output
        Dim drOutput As clsDrOperatorAccess = Nothing

        ' Both key parts are always required here. The WHERE clause is fixed and only the two
        ' values are supplied as parameters.
        Try

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    ' AddWithValue takes the SQL type from the .NET type, so Int16 is sent as
                    ' smallint and Int64 as bigint. Changing the argument types changes the
                    ' parameter types sent to the server.
                    loSqlCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        Using dtOutput As New clsDtOperatorAccess
                            loSqlAdapter.Fill(dtOutput)

                            'Take the first row
                            If dtOutput.Rows.Count > 0 Then drOutput = CType(dtOutput.Rows(0), clsDrOperatorAccess)

                        End Using

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataRow: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data row
        Return drOutput

    End Function

    ''' <summary>
    ''' Reads the whole table with no filter and no ORDER BY, so row order is whatever the server
    ''' returns. An empty table comes back as an empty clsDtOperatorAccess, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        Try

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        ' dtOutput is assigned only here. If anything before or during Fill fails,
                        ' every catch throws, so the Return below is never reached with an
                        ' unassigned table.
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ''' <summary>
    ''' The sort text is checked while the SQL is built, before the connection opens. An invalid
    ''' sort therefore fails without a round trip to the server.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        ' A rejected sort is wrapped by the general catch with this method's message prefix, and
        ' the original is kept as InnerException.
        Try

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] ORDER BY " & ValidatedOperatorAccessOrderBy(strOrderBy)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ' --------------------------------------------------------------------------
    ' Using AND condiitons
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        ' Exact-match filter over the whole table. Every parameter adds an AND condition named
        ' after the parameter, and no parameters means the full table.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            ' Conditions are joined with AND only, so each extra parameter can only narrow the
            ' result.
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ' --------------------------------------------------------------------------
    ' Using AND condiitons
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String _
        , ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        ' ORDER BY must follow the WHERE clause, so the sort is appended only after the conditions
        ' are built. Parameter names are checked in the loop first, so a bad name is reported
        ' before a bad sort.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Add Sort Order
            strSql &= " ORDER BY " & ValidatedOperatorAccessOrderBy(strOrderBy)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ' --------------------------------------------------------------------------
    ' Using LIKE condiitons
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        ' Uses LIKE for string values and equality for the rest, all combined with AND. Every
        ' matching row is returned, not only the first.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            ' Each condition is built from its parameter's name. The parameter's value decides
            ' only whether LIKE or equality is used.
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                If TypeOf loSqlParameter.Value Is String Then
                    strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & loSqlParameter.ParameterName)
                Else
                    strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)
                End If

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ' --------------------------------------------------------------------------
    ' Using LIKE condiitons
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String _
        , ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        ' Same as the LIKE table lookup, with the validated sort appended after the WHERE clause.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                If TypeOf loSqlParameter.Value Is String Then
                    strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & loSqlParameter.ParameterName)
                Else
                    strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)
                End If

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Add the Order By
            strSql &= " ORDER BY " & ValidatedOperatorAccessOrderBy(strOrderBy)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ' --------------------------------------------------------------------------
    ' By primary key
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
         ByVal shtfldOperatorCode As Int16 _
        , ByVal lngfldAccessID As Int64 _
    ) As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        ' Same key lookup as the primary-key GetDataRow, but returns the table. The table is empty
        ' when the key is not found.
        Try

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    loSqlCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ' --------------------------------------------------------------------------
    ' By primary key
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String _
        , ByVal shtfldOperatorCode As Int16 _
        , ByVal lngfldAccessID As Int64 _
    ) As clsDtOperatorAccess

        'Initialize the output
        Dim dtOutput As clsDtOperatorAccess

        ' The sort applies only to the rows that match both key values in the fixed WHERE clause.
        Try

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID ORDER BY " & ValidatedOperatorAccessOrderBy(strOrderBy)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    loSqlCommand.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data table
                        dtOutput = New clsDtOperatorAccess
                        loSqlAdapter.Fill(dtOutput)

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataTable: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data table
        Return dtOutput

    End Function

    ''' <summary>
    ''' Fills the data set with the whole table, with no filter and no ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsOperatorAccess

        'Initialize the output
        Dim dsOutput As clsDsOperatorAccess

        Try

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data set
                        dsOutput = New clsDsOperatorAccess
                        ' The table name passed to Fill decides where the rows go. If
                        ' clsDsOperatorAccess holds a table named "OperatorAccess", that typed
                        ' table is filled. Otherwise Fill adds a new untyped table under this
                        ' name, so renaming either side breaks the link.
                        loSqlAdapter.Fill(dsOutput, "OperatorAccess")

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data set
        Return dsOutput

    End Function

    ''' <summary>
    ''' The sort text is validated before the connection opens, as in the sorted table read.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsOperatorAccess

        'Initialize the output
        Dim dsOutput As clsDsOperatorAccess

        Try

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] ORDER BY " & ValidatedOperatorAccessOrderBy(strOrderBy)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data set
                        dsOutput = New clsDsOperatorAccess
                        ' Follows the same table name rule as the unsorted data set fill.
                        loSqlAdapter.Fill(dsOutput, "OperatorAccess")

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data set
        Return dsOutput

    End Function

    ' --------------------------------------------------------------------------
    ' Using AND conditions
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsOperatorAccess

        'Initialize the output
        Dim dsOutput As clsDsOperatorAccess

        ' Exact-match filter as in GetDataTable, filled into the data set's OperatorAccess table.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data set
                        dsOutput = New clsDsOperatorAccess
                        ' The rows go to the table named here, under the same rule as the unsorted
                        ' data set fill.
                        loSqlAdapter.Fill(dsOutput, "OperatorAccess")

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data set
        Return dsOutput

    End Function

    ' --------------------------------------------------------------------------
    ' Using AND conditions
    ' --------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsOperatorAccess

        'Initialize the output
        Dim dsOutput As clsDsOperatorAccess

        ' Exact-match filter plus the validated sort, filled into the data set. The sort is
        ' appended after the WHERE clause.
        Try

            'Initialize variables
            Dim loSqlParameter As SqlClient.SqlParameter
            Dim strConditions As New List(Of String)

            'Build the sql statement
            Dim strSql As String = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            'Build the condition(s)
            For Each loSqlParameter In aspParams

                'Verify the parameter name
                If Not loSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & loSqlParameter.ParameterName)

                'Evaluate the current field
                strConditions.Add("[" & loSqlParameter.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & loSqlParameter.ParameterName)

            Next

            'Add the condition(s) to the sql statement
            If strConditions.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", strConditions.ToArray)

            'Add Sort Order
            strSql &= " ORDER BY " & ValidatedOperatorAccessOrderBy(strOrderBy)

            'Create the connection
            Using loSqlConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                'Open the connection
                loSqlConnection.Open()

                'Create the command
                Using loSqlCommand As New SqlClient.SqlCommand(strSql, loSqlConnection)

                    'Set the command timeout
                    loSqlCommand.CommandTimeout = 30
                    'Add the parameter(s) to the sql statement
                    loSqlCommand.Parameters.AddRange(aspParams)

                    'Create the adapter
                    Using loSqlAdapter As New SqlClient.SqlDataAdapter(loSqlCommand)

                        'Fill the data set
                        dsOutput = New clsDsOperatorAccess
                        ' The same table name rule applies here as in the other data set fills.
                        loSqlAdapter.Fill(dsOutput, "OperatorAccess")

                    End Using

                End Using

                'Close the connection
                loSqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbOperatorAccess.GetDataSet: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)

        End Try

        'Return the data set
        Return dsOutput

    End Function

    ' Accepts only the table's columns, each with an optional ASC or DESC
    Private Shared Function ValidatedOperatorAccessOrderBy(ByVal strOrderBy As String) As String

        ' One sort column: an optional OperatorAccess table prefix, then the column name with
        ' optional square brackets, then an optional ASC or DESC after whitespace. Only the three
        ' selected columns are listed, so a sort on any other name is rejected here and never
        ' reaches the server.
        Const strColumn As String = "(\[?OperatorAccess\]?\.)?\[?(fldOperatorCode|fldAccessID|fldOperatorAccessGranted)\]?(\s+(ASC|DESC))?"

        ' The pattern is anchored at both ends, so the whole string must be one or more such
        ' columns separated by commas. For example "fldAccessID DESC,
        ' [OperatorAccess].[fldOperatorCode]" passes. An empty string, a trailing comma, a
        ' semicolon or a function call fails. Case is ignored, so "fldaccessid asc" also passes.
        ' The Nothing test comes first because Regex.IsMatch throws on a null input.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
            ' Callers run this inside their own Try. Their general catch wraps this exception once
            ' more with the method name prefix and keeps it as the inner exception.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The input is returned unchanged, so the text appended after ORDER BY is exactly the
        ' string that matched. Any change to what is returned here must be matched by the pattern
        ' above.
        Return strOrderBy

    End Function

#End Region ' GetData

#End Region ' Table Methods

End Class
