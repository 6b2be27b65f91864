Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbLog

#Region "GetDataTable Methods"

    ''' <summary>
    ''' Returns a strongly-typed DataTable object filled with values retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataTable object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataTableLike( _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDtLog
        ' This builds a filtered SELECT over Log from the parameters, with one condition per
        ' parameter.
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                ' The parameter name does double duty. With "@" trimmed it becomes the bracketed
                ' column name, and as given it stays the placeholder. For example "@fldLogTypeID"
                ' yields "[fldLogTypeID] = @fldLogTypeID". A name without the leading "@" cannot
                ' serve as a placeholder, so it is rejected before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value is compared with LIKE, so the caller supplies any wildcards. For
                ' example "%valve%" matches every description containing "valve". Even without
                ' wildcards, the characters %, _ and [ in the value still act as pattern
                ' characters. Any other value type, such as DateTime or a number, gets an exact
                ' "=" comparison.
                If TypeOf spParam.Value Is String Then
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause, and the whole Log table is read.
            ' Otherwise the conditions are joined with AND, so a row must satisfy every one of
            ' them.
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The Using blocks dispose the adapter, command and connection as Return leaves
                ' them, so the connection is released on success and on failure alike.
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    ' The timeout is in seconds. A query that runs longer fails with a
                    ' SqlException, which the handler below wraps.
                    scCommand.CommandTimeout = 15
                    ' The caller's own SqlParameter objects join this command's collection. This
                    ' is how every placeholder written into the WHERE text gets a value with the
                    ' same name.
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdtData As New clsRalbetoDtLog
                        ' Fill always leaves a table behind, so a search with no match returns an
                        ' empty clsRalbetoDtLog rather than Nothing.
                        sdaDataAdapter.Fill(sdtData)
                        Return sdtData

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            ' This handler also catches the ApplicationExceptions thrown above for a bad parameter
            ' name or sort clause. Callers therefore receive those wrapped with this prefix, with
            ' the original as InnerException. The prefix reads the same in all four table
            ' overloads.
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataTable object filled with values retrieved from table
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the column name to sort the data by, optionally followed by a
    ''' space and a sort order of either "ASC" or "DESC" to indicate sort order.
    ''' </param>
    ''' <returns>
    ''' A strongly-typed DataTable object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDtLog
        ' The filter rules are the same as in GetDataTableLike, followed by a sort clause supplied
        ' by the caller.
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If
            ' The sort clause is checked after the WHERE text is built but before a connection is
            ' opened, so a rejected clause costs no database round trip. ORDER BY must follow
            ' WHERE in SQL, which is why it is appended last.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The sort clause goes into the text rather than into a parameter because SQL Server
            ' does not take a variable in place of a column name in ORDER BY. IsSafeOrderBy is
            ' what limits which characters can reach this point.
            strQueryString &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdtData As New clsRalbetoDtLog
                        sdaDataAdapter.Fill(sdtData)
                        Return sdtData

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataTable object filled with values retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataTable object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataTable( _
      ByVal lngfldLogID As Long _
      ) As clsRalbetoDtLog
        ' This is a lookup by fldLogID alone. A value with no matching row gives an empty table.
        Try
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log] " & _
              "WHERE [fldLogID] = @fldLogID"

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.BigInt from the Long argument.
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdtData As New clsRalbetoDtLog
                        sdaDataAdapter.Fill(sdtData)
                        Return sdtData

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataTable object filled with values retrieved from table
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the column name to sort the data by, optionally followed by a
    ''' space and a sort order of either "ASC" or "DESC" to indicate sort order.
    ''' </param>
    ''' <returns>
    ''' A strongly-typed DataTable object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal lngfldLogID As Long _
      ) As clsRalbetoDtLog
        Try
            ' Here the sort clause is checked before the query text exists, since it is
            ' concatenated straight into the initial string.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log] " & _
              "WHERE [fldLogID] = @fldLogID ORDER BY " & OrderByTerm(strOrderBy)
            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    ' The timeout is the same 15 seconds as in the other reads. Both a timeout and
                    ' a rejected sort column arrive wrapped with the GetDataTable prefix.
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdtData As New clsRalbetoDtLog
                        sdaDataAdapter.Fill(sdtData)
                        Return sdtData

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

#End Region

#Region "GetDataSet Methods"

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSet() As clsRalbetoDsLog
        ' This reads every row of Log with no filter, no sort and no row limit.
        Try
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        ' Naming the source table "Log" maps the result into the typed data set's
                        ' Log table. Without the name, the adapter would fill a table called
                        ' "Table" instead.
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            ' The prefix reads GetDataSet in every data set overload, whichever one failed.
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the column name to sort the data by, optionally followed by a
    ''' space and a sort order of either "ASC" or "DESC" to indicate sort order.
    ''' </param>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String _
                ) As clsRalbetoDsLog
        Try
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            ' The sort clause is checked before the connection opens, so a rejected clause never
            ' reaches the server.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strQueryString &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSet( _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDsLog
        ' The loop below applies the same "@" naming rule as the Like variants, but it compares
        ' every value with "=".
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every parameter, strings included, gets "=", so % and _ in a String value are
                ' matched as literal characters and not as wildcards.
                aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the column name to sort the data by, optionally followed by a
    ''' space and a sort order of either "ASC" or "DESC" to indicate sort order.
    ''' </param>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDsLog
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This is an exact "=" match for all value types, as in the unsorted GetDataSet
                ' overload.
                aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If
            ' The sort clause is appended after the WHERE text because ORDER BY must come last in
            ' the statement.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strQueryString &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSetLike( _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDsLog
        ' This uses the same LIKE-or-equals rule as GetDataTableLike, but the result is filled
        ' into clsRalbetoDsLog under the table name "Log".
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so the caller adds any % or _ wildcards. Other values
                ' use "=".
                If TypeOf spParam.Value Is String Then
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the column name to sort the data by, optionally followed by a
    ''' space and a sort order of either "ASC" or "DESC" to indicate sort order.
    ''' </param>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSetLikeSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDsLog
        ' This combines the LIKE-or-equals filter with a sort clause that is checked before the
        ' connection opens.
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If
            ' The check comes after the WHERE text is built, and any failure is wrapped by the
            ' handler below like every other error.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strQueryString &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSet( _
      ByVal lngfldLogID As Long _
      ) As clsRalbetoDsLog
        ' This is a lookup by fldLogID returning a data set. No match leaves the Log table in the
        ' set empty.
        Try
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log] " & _
              "WHERE [fldLogID] = @fldLogID"

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The Long argument makes AddWithValue send the value as BigInt.
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with values retrieved from table
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' A string containing the column name to sort the data by, optionally followed by a
    ''' space and a sort order of either "ASC" or "DESC" to indicate sort order.
    ''' </param>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with values retrieved from table, or
    ''' nothing if no values found matching parameters.
    ''' </returns>

    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal lngfldLogID As Long _
      ) As clsRalbetoDsLog
        Try
            ' The sort clause is checked first, because it is concatenated directly into the query
            ' string built on the next line.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log] " & _
              "WHERE [fldLogID] = @fldLogID ORDER BY " & OrderByTerm(strOrderBy)

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function


#End Region

#Region "GetRecord Methods"

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with a single record of values
    ''' retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with a single record of values retrieved
    ''' from table, or nothing if no values found matching parameters. There will only
    ''' ever be at most one record in the returned DataSet.
    ''' </returns>

    Friend Shared Function GetRecord( _
      ByVal lngfldLogID As Long _
      ) As clsRalbetoDsLog
        ' This loads the rows whose fldLogID equals the argument into the data set's Log table. No
        ' match leaves that table empty rather than returning Nothing.
        Try
            Dim strQueryString As String = "SELECT " & _
                 "[fldLogID], " & _
                 "[fldLogDateTime], " & _
                 "[fldLogTypeID], " & _
                 "[fldLogDescription], " & _
                 "[EmployeeID] " & _
                 "FROM [Log] " & _
                 "WHERE [fldLogID] = @fldLogID"

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        ' Passing "Log" keeps the rows in the typed set's Log table, which callers
                        ' read from.
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetRecord: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with a single record of values
    ''' retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with a single record of values retrieved
    ''' from table, or nothing if no values found matching parameters. There will only
    ''' ever be at most one record in the returned DataSet.
    ''' </returns>

    Friend Shared Function GetRecord( _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDsLog
        ' No row limit such as TOP 1 is applied here. Every row matching all of the "=" conditions
        ' is loaded, and no parameters means the whole table.
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each value is compared with "=", strings included, so wildcards in a String
                ' value are taken literally.
                aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            ' The prefix reads GetRecord in every GetRecord overload.
            Throw New ApplicationException("clsRalbetoDbLog.GetRecord: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet object filled with a single record of values
    ''' retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataSet object filled with a single record of values retrieved
    ''' from table, or nothing if no values found matching parameters. There will only
    ''' ever be at most one record in the returned DataSet.
    ''' </returns>

    Friend Shared Function GetRecordLike( _
      ByVal ParamArray aspParams() As SqlParameter _
      ) As clsRalbetoDsLog
        ' This is the same as the parameter overload of GetRecord, except that String values are
        ' compared with LIKE. There is again no row limit, so a broad pattern can load many rows.
        Try
            'build the string query string from the parameters
            Dim aslQueryParameters As New List(Of String)
            Dim strQueryString As String = "SELECT " & _
              "[fldLogID], " & _
              "[fldLogDateTime], " & _
              "[fldLogTypeID], " & _
              "[fldLogDescription], " & _
              "[EmployeeID] " & _
              "FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value switches the condition to LIKE. A DateTime or numeric value
                ' keeps the exact "=" comparison.
                If TypeOf spParam.Value Is String Then
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslQueryParameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslQueryParameters.Count > 0 Then
                strQueryString &= " WHERE " & Join(aslQueryParameters.ToArray, " AND ")
            End If

            'Open the database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                'Declare the command
                Using scCommand As New SqlCommand(strQueryString, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    'Create adapter and fill table
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        Dim sdsDataSet As New clsRalbetoDsLog
                        sdaDataAdapter.Fill(sdsDataSet, "Log")
                        Return sdsDataSet

                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetRecord: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
    End Function

#End Region

#Region "GetDataRow Methods"

    ''' <summary>
    ''' Returns a strongly-typed DataRow object filled with a single record of values
    ''' retrieved from table
    ''' </summary>
    ''' <returns>
    ''' A strongly-typed DataRow object filled with a single record of values retrieved
    ''' from table, or nothing if no values found matching parameters. There will only
    ''' ever be at most one record in the returned DataRow.
    ''' </returns>

    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection _
      ) As clsRalbetoDrLog
        ' This stays Nothing when the query returns no rows, and that is then the value handed
        ' back.
        Dim sdrLog As clsRalbetoDrLog = Nothing
        Try
            ' There is no WHERE or ORDER BY clause, so the row kept is simply the first one SQL
            ' Server sends back. Without ORDER BY, SQL gives no guarantee about which row that is.
            Dim strQueryString As String = "SELECT " & _
             "[fldLogID], " & _
             "[fldLogDateTime], " & _
             "[fldLogTypeID], " & _
             "[fldLogDescription], " & _
             "[EmployeeID] " & _
             "FROM [Log]"

            'Declare the command
            Using scCommand As New SqlCommand(strQueryString, scConnection)
                ' The connection belongs to the caller and is neither opened nor disposed here.
                ' Fill opens a closed connection for the call and closes it again afterwards, and
                ' it leaves an already open connection open.
                scCommand.CommandTimeout = 15

                'Create adapter and load first row of result
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    Using sdtData As New clsRalbetoDtLog
                        sdaDataAdapter.Fill(sdtData)
                        ' DirectCast relies on clsRalbetoDtLog creating clsRalbetoDrLog rows. Any other
                        ' row type would throw InvalidCastException, which the handler below
                        ' wraps.
                        If sdtData.Rows.Count > 0 Then sdrLog = DirectCast(sdtData.Rows(0), clsRalbetoDrLog)

                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            'rethrow but do not wrap Response.End exception
            Throw
        Catch eX As Exception
            ' A failure is wrapped with the original as InnerException. Because the connection
            ' belongs to the caller, it is left for the caller to close or dispose.
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: Error retrieving data from table ""Log"": " & eX.Message, eX)
        End Try
        ' The Return sits outside the Try so that the Nothing default also reaches the caller when
        ' no row was read.
        Return sdrLog
    End Function


#End Region

#Region "Helper Methods"

    ''' <summary>
    ''' Checks that a sort clause holds only column names, brackets, commas, dots and spaces.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Nothing is accepted without a pattern test, because Regex.IsMatch throws
        ' ArgumentNullException when given Nothing.
        If strOrderBy Is Nothing Then Return True
        ' The clause must be a comma-separated list of names, each a word or a bracketed name,
        ' optionally dotted, and each optionally followed by ASC or DESC. For example
        ' "fldLogDateTime DESC, [fldLogID] ASC" passes, while any clause containing a quote,
        ' semicolon, dash, parenthesis or any other word after a name fails. Only the form is
        ' checked, not whether the names are columns of Log. An unknown name fails
        ' at SQL Server and comes back wrapped by the caller's handler.
        Return Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function

#End Region

End Class
