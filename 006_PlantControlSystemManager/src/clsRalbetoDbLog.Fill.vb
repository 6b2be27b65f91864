Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbLog

    ''' <summary>
    ''' Opens its own connection from Connection.RalbetoConnectionString, filters by the given
    ''' parameters and sorts by strOrderBy. String values are matched with LIKE, so % and _ inside
    ''' them act as wildcards. Every other value must match exactly. All terms are joined with AND.
    ''' With no parameters, every row of "Log" is read.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                                   ByVal ParamArray aspParams() As SqlParameter)

        ' Any failure reaches the caller as an ApplicationException whose InnerException holds the
        ' original. That includes the validation errors thrown below and an ArgumentNullException
        ' for a null strOrderBy.
        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                ' This check must stay ahead of Substring(1). Otherwise an empty name would make
                ' Substring(1) throw ArgumentOutOfRangeException instead of this message.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' The name without "@" is pasted into the SQL text as a column name, so only names
                ' found in astrLogColumns may get through. A bare "@" leaves an empty name and is
                ' rejected here.
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' The choice goes by the runtime type of Value. Nothing and DBNull.Value are not
                ' String, so they get "=", which with ANSI_NULLS on matches no row.
                If TypeOf spParameter.Value Is String Then
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                           spParameter.ParameterName)
                Else
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                           spParameter.ParameterName)
                End If
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                ' Example: @fldLogTypeID = 3 and @fldLogDescription = "Start%" give " WHERE
                ' [fldLogTypeID] = @fldLogTypeID AND [fldLogDescription] LIKE @fldLogDescription".
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If
            ' The sort text is pasted into the SQL as well, so CheckedOrderBy throws unless it
            ' names only columns of "Log". ORDER BY must come after the WHERE clause, so this
            ' append stays last.
            strCommandText &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' All validation has run by this point, so a rejected parameter name or sort never
            ' opens a connection.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strCommandText, scConnection)
                    ' The value is in seconds; the SqlCommand default is 30. A timeout surfaces as
                    ' a SqlException and is wrapped by the Catch below.
                    scCommand.CommandTimeout = 15
                    ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                    '  Parameters collection.
                    scCommand.Parameters.AddRange(aspParams)
                    ' The passed SqlParameter objects now sit in this command's collection. A
                    ' SqlParameter can belong to only one collection, so these same objects cannot
                    ' be added to another command while this one holds them.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Use base class' Fill method to create a DataTable and load the results into the table.
                        sdaAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' FillLikeSort

    ''' <summary>
    ''' Opens its own connection and reads the rows whose fldLogID equals lngfldLogID. No match adds
    ''' no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldLogID As Long)

        Try
            ' Re-Create the original SELECT statement for Log, from Fill by key value version
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' A Long is sent as bigint, so the key needs no text conversion.
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Rows go into the DataSet's "Log" table, which is created if absent.
                        ' Calling again with the same DataSet adds to the rows already there
                        ' instead of replacing them. If the table has a primary key, matching rows
                        ' are refreshed instead.
                        sdaAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill


    ''' <summary>
    ''' Same as the key lookup on its own connection, but with a sort that CheckedOrderBy must
    ''' accept.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                               ByVal lngfldLogID As Long)

        Try
            ' Re-Create the original SELECT statement for Log, from Fill 
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID ORDER BY " & CheckedOrderBy(strOrderBy)
            ' CheckedOrderBy already ran while strSQL was built, so a rejected sort throws before
            ' this connection opens.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill

    ''' <summary>
    ''' Reads every row of "Log" on the caller's connection. The caller keeps ownership of
    ''' scConnection and it is not disposed here. If it is closed, SqlDataAdapter.Fill opens it for
    ''' the read and closes it again. If it is open, it stays open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            ' Re-Create the original SELECT statement for Log, from Fill by key value version
            ' Using avoids possiblity of garbage collector not getting around to disposing the
            '  command object (command and connection objects can eat up server resources 
            '  if not disposed).
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log]"
            ' This command gets no transaction. If scConnection has a pending SqlTransaction,
            ' SqlCommand throws InvalidOperationException; the overloads taking stTransaction
            ' cover that case.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable in the DataSet provided
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill


    ''' <summary>
    ''' Reads every row on the caller's connection, sorted by strOrderBy. The connection's open or
    ''' closed state is left as the caller set it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)

        Try
            ' Re-Create the original SELECT statement for Log 
            ' Using avoids possiblity of garbage collector not getting around to disposing the
            '  command object (command and connection objects can eat up server resources 
            '  if not disposed).
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log] ORDER BY " & CheckedOrderBy(strOrderBy)
            ' The sort was checked while strSQL was built, so an invalid one throws before any
            ' command exists.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable in the DataSet provided
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill

    ''' <summary>
    ''' Filters on the caller's connection. Every parameter is matched with "=", whatever its type,
    ''' so % and _ in a string value are compared literally here.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                ' This check must stay ahead of Substring(1), which throws on an empty name.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' Only names in astrLogColumns reach the SQL text.
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' Example: "@EmployeeID" becomes "[EmployeeID] = @EmployeeID".
                lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                       spParameter.ParameterName)
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                ' With no parameters, the WHERE clause is left out and every row is read.
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                ' Parameters stay attached to this command's collection and cannot join another
                ' command's collection while held here.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill

    ''' <summary>
    ''' Exact-match filter plus checked sort on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' Every term uses "=", even for string values.
                lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                       spParameter.ParameterName)
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so this append stays after it.
            strCommandText &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill

    ''' <summary>
    ''' Filters on the caller's connection, using LIKE for String values and "=" for all others. No
    ''' sort is applied.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' Nothing or DBNull.Value is not String, so it gets "=", which with ANSI_NULLS on
                ' matches no row.
                If TypeOf spParameter.Value Is String Then
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                           spParameter.ParameterName)
                Else
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                           spParameter.ParameterName)
                End If
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' FillLike

    ''' <summary>
    ''' LIKE filter plus checked sort on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' LIKE with a value free of % and _ behaves like equality. Wildcards in the value
                ' widen the match.
                If TypeOf spParameter.Value Is String Then
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                           spParameter.ParameterName)
                Else
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                           spParameter.ParameterName)
                End If
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If
            ' This append must stay after the WHERE clause.
            strCommandText &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' FillLike


    ''' <summary>
    ''' Key lookup on the caller's connection. The connection is opened and closed by Fill only if
    ''' it arrives closed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal lngfldLogID As Long)

        Try
            ' Re-Create the original SELECT statement for Log, from Fill by key value version
            ' Using avoids possiblity of garbage collector not getting around to disposing the
            '  command object (command and connection objects can eat up server resources 
            '  if not disposed).
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The value is sent as bigint, from the Long.
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable in the DataSet provided
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill


    ''' <summary>
    ''' Key lookup with a checked sort on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal lngfldLogID As Long)

        Try
            ' Re-Create the original SELECT statement for Log, from Fill by key value version
            ' Using avoids possiblity of garbage collector not getting around to disposing the
            '  command object (command and connection objects can eat up server resources 
            '  if not disposed).
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' Only @fldLogID is bound. The sort text was checked, not bound, since ORDER BY
                ' column names cannot be parameters.
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable in the DataSet provided
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill


    ''' <summary>
    ''' Reads every row inside the caller's transaction. stTransaction must belong to scConnection.
    ''' SqlCommand throws InvalidOperationException if the connection has a pending transaction that
    ''' is not the one set on the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)

        Try
            ' Re-Create the original SELECT statement for Log, from Fill 
            ' Using avoids possiblity of garbage collector not getting around to disposing the
            '  command object (command and connection objects can eat up server resources 
            '  if not disposed).
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log]"
            ' Running inside stTransaction lets this read see changes that transaction has made
            ' but not yet committed.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable in the DataSet provided
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill


    ''' <summary>
    ''' Reads every row inside the caller's transaction, sorted by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction)

        Try
            ' Re-Create the original SELECT statement for Log 
            ' Using avoids possiblity of garbage collector not getting around to disposing the
            '  command object (command and connection objects can eat up server resources 
            '  if not disposed).
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable in the DataSet provided
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill

    ''' <summary>
    ''' Exact-match filter inside the caller's transaction. Every term uses "=".
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' Example: "@fldLogID" with 42 becomes "[fldLogID] = @fldLogID".
                lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                       spParameter.ParameterName)
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill


    ''' <summary>
    ''' Exact-match filter plus checked sort inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                       spParameter.ParameterName)
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If
            strCommandText &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill

    ''' <summary>
    ''' Filter inside the caller's transaction, using LIKE for String values and "=" for others.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                ' The choice goes by the runtime type of Value, not by the parameter's SqlDbType.
                If TypeOf spParameter.Value Is String Then
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                           spParameter.ParameterName)
                Else
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                           spParameter.ParameterName)
                End If
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' FillLike

    ''' <summary>
    ''' LIKE filter plus checked sort inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' We need to generate a CommandText that will accept the parameter list as criteria.
            ' Essentially, it will be the entire SELECT ... statement, a WHERE keyword, then an expression for each parameter.
            ' Since we need a connection to fill the database, we may as well fill the variable right now.
            Dim strCommandText As String
            Dim lstWhereComponents As New List(Of String)  ' This list will help build the WHERE clause of the CommandText generic list of string.

            ' Re-Create the original SELECT statement for Log, from Fill(ByVal DataSet dsDataSet) version
            strCommandText = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                             " [EmployeeID] FROM [Log]"

            ' Iterate through the parameters array and add the WHERE expressions to the generic list (lstWhereComponents) of string.
            ' Ex. "WHERE [Parameter.ParameterName] = Parameter.ParameterName AND..." - the ParameterName is used as the placeholder in the CommandText.
            Dim spParameter As SqlParameter
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If Not IsLogColumn(spParameter.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Log"". " & _
                            "Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                                           spParameter.ParameterName)
                Else
                    lstWhereComponents.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                                           spParameter.ParameterName)
                End If
            Next

            ' If we added any where clauses, put the WHERE keyword, along with the expressions, in strCommandText.
            If lstWhereComponents.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstWhereComponents.ToArray, " AND ")
            End If
            ' ORDER BY stays after the WHERE clause, and the sort text is checked before the
            ' command is built.
            strCommandText &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Use using statements to avoid possiblity of garbage collector not getting 
            ' around to disposing the command object (command and connection objects can eat 
            ' up server resources if not disposed).
            Using scCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Use base class' AddRange method to add the array of SqlParameters to the SqlCommand's
                '  Parameters collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable and load the results into the table.
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' FillLike

    ''' <summary>
    ''' Key lookup inside the caller's transaction. No match adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal lngfldLogID As Long)

        Try
            ' Re-Create the original SELECT statement for Log, from Fill by key value version
            ' Using avoids possiblity of garbage collector not getting around to disposing the
            '  command object (command and connection objects can eat up server resources 
            '  if not disposed).
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription]," & _
                                   " [EmployeeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Use base class' Fill method to create a DataTable in the DataSet provided
                    sdaAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Ignore
            Throw
        Catch ex As Exception
            ' Handle other exceptions
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & _
                    ex.Message(), ex)
        End Try

    End Sub  ' Fill

    ' Columns of table "Log", as listed in the SELECT statements above.
    Private Shared ReadOnly astrLogColumns() As String = _
        New String() {"fldLogID", "fldLogDateTime", "fldLogTypeID", "fldLogDescription", "EmployeeID"}

    ' Returns True when strName (optionally in square brackets) is a column of table "Log".
    Private Shared Function IsLogColumn(ByVal strName As String) As Boolean
        ' Only one pair of square brackets is stripped: "[fldLogID]" gives "fldLogID", while
        ' "[[fldLogID]]" leaves "[fldLogID]" and fails.
        Dim strColumn As String = strName
        ' A name must be longer than one character and both start with "[" and end with "]" before
        ' it is unwrapped.
        If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
            strColumn = strColumn.Substring(1, strColumn.Length - 2)
        End If
        For Each strLogColumn As String In astrLogColumns
            ' Case is ignored, so "FLDLOGID" passes. The caller's spelling, not the list entry, is
            ' what ends up in the SQL.
            If String.Equals(strLogColumn, strColumn, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        ' An empty name, or any name outside astrLogColumns, returns False.
        Return False
    End Function

    ' Returns strOrderBy when it is a comma-separated list of columns of table "Log",
    '  each optionally prefixed with the table name and followed by ASC or DESC.
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' A null sort is rejected outright. The public methods wrap this error in their
        ' ApplicationException.
        If strOrderBy Is Nothing Then Throw New ArgumentNullException("strOrderBy")
        ' An empty strOrderBy or a trailing comma yields an empty term that fails below, so a sort
        ' must name at least one column.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces, tabs and line breaks all separate a column from its direction, and runs of
            ' them count as one. "fldLogID\tDESC" gives two parts.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                                                      StringSplitOptions.RemoveEmptyEntries)
            ' Example: "fldLogDateTime DESC, fldLogID" passes. "fldLogID DESC NULLS" (three parts)
            ' and "fldLogID UP" fail.
            Dim blnValid As Boolean = (astrParts.Length = 1) OrElse _
                (astrParts.Length = 2 AndAlso _
                 (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                  String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                Dim strColumn As String = astrParts(0)
                ' At most one prefix is removed: "[Log].fldLogID" gives "fldLogID", while
                ' "Log.Log.fldLogID" keeps a prefix and fails. A schema prefix such as "dbo.Log."
                ' is not accepted.
                For Each strPrefix As String In New String() {"[Log].", "Log."}
                    If strColumn.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) Then
                        strColumn = strColumn.Substring(strPrefix.Length)
                        Exit For
                    End If
                Next
                ' "[Log].[fldLogID]" leaves "[fldLogID]", which IsLogColumn accepts after
                ' stripping the brackets.
                blnValid = IsLogColumn(strColumn)
            End If
            If Not blnValid Then
                ' The first invalid term stops the check, and the message quotes the whole sort
                ' text.
                Throw New ApplicationException("Sort expression is not a column list of table ""Log"": " & strOrderBy)
            End If
        Next
        ' The text comes back unchanged, with the caller's spacing and case, once every term has
        ' passed.
        Return strOrderBy
    End Function

End Class
