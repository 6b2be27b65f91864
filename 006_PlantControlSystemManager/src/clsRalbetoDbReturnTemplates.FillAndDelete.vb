Partial Friend Class clsRalbetoDbReturnTemplates

#Region "Table ReturnTemplates Select Methods"

#Region "Table ReturnTemplates Select Methods - ParameterLess"

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with sorted results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="intReturnTemplateID">Cannot be NULL</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                     ByVal strOrderBy As String, _
                                     ByVal intReturnTemplateID As Integer)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]" & _
                                         " WHERE [ReturnTemplateID] = @ReturnTemplateID" & _
                                         " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a connection and open it
            Using CN As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                '
                CN.Open()
                '
                ' Create a Command object from the Connection
                Using CM As New SqlClient.SqlCommand(strSelectCmd, CN)
                    '
                    ' Set the command timeout.
                    CM.CommandTimeout = 15
                    ' Set the parameter value
                    CM.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    '
                    ' Create a DataAdapter to fill the DataTable
                    Using DA As New SqlClient.SqlDataAdapter(CM)
                        '
                        ' Fill the DataTable
                        DA.Fill(dsDataSet, "ReturnTemplates")
                        '
                    End Using
                    '
                End Using
                '
                ' Close the connection
                CN.Close()
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub


    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Fill
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">Sql connection to be used</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlClient.SqlConnection)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with sorted results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="scConnection">Sql connection to be used</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlClient.SqlConnection)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]" & _
                                         " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

#End Region

#Region "Table ReturnTemplates Select Methods - By Sql Parameters"

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Fill
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' Each parameter both names a column and supplies its value. The name with its '@'
            ' stripped becomes the bracketed column, so "@ReturnTemplateText" gives
            ' "[ReturnTemplateText] = @ReturnTemplateText". Trim removes every '@' at either end,
            ' so "@@Name" also gives "[Name]". A call with no parameters passes an empty array
            ' rather than Nothing, so the loop runs zero times and the statement returns the whole
            ' table.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Without the leading '@' the element would read "[Name] = Name". That compares
                ' the column with a plain identifier instead of with the parameter value, so such
                ' names are rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try. The Catch below wraps it in a
                    ' second ApplicationException, so the caller sees this message as the inner
                    ' exception of a "retrieving data" error.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                astrWhereElements.Add("[" & _
                                      spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & spParam.ParameterName)
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' Join over an empty list gives an empty string, and a bare " WHERE " would be a
                ' syntax error, so the clause is added only when there is at least one element.
                ' Two parameters @A and @B give " WHERE [A] = @A AND [B] = @B". Every condition is
                ' joined with AND, so each extra parameter can only narrow the result.
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillSort( _
                            ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' The WHERE elements are built the same way as in Fill. "@ReturnTemplateID" becomes
            ' "[ReturnTemplateID] = @ReturnTemplateID", with all leading and trailing '@' trimmed
            ' to form the column name. An empty parameter list leaves the loop unrun, and the
            ' statement still gets the ORDER BY below, so the whole table comes back sorted.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The '@' is required because the same name serves both as the SQL variable in the
                ' statement and as the key under which AddRange supplies the value. Without it,
                ' the element would compare the column with an identifier instead of the parameter
                ' value.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Because this Throw sits inside the Try, the caller receives it wrapped in
                    ' the generic retrieval error. The name check text is kept only in the inner
                    ' exception's message.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                astrWhereElements.Add("[" & _
                                      spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & spParam.ParameterName)
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' The WHERE clause has to be completed before ORDER BY is appended below, because
                ' SQL Server requires WHERE to come before ORDER BY. With no parameters this step
                ' is skipped, and the statement becomes "... FROM [ReturnTemplates] ORDER BY "
                ' followed by strOrderBy.
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Append the ORDER BY clause to the SQL statement
            strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub


    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillLike
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillLike( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' Each parameter's name, minus its '@' characters, is used as a column name. The
            ' runtime type of its Value decides between LIKE and equality. No parameters means no
            ' loop passes and an unfiltered statement.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The '@' check comes first, so a bad name fails before the LIKE or equality
                ' choice is made and before any command is created.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The Catch below wraps this exception, so callers see a "retrieving data"
                    ' ApplicationException with this one as its InnerException.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                ' If the parameter value is a string, use the LIKE keyword
                ' and assume the caller formatted the string value with embedded
                ' percents as needed. (This allows LIKE comparisons with
                ' wildcards in the interior of the string).
                If TypeOf spParam.Value Is String Then
                    ' LIKE is chosen from the runtime type of Value, not from SqlDbType or DbType.
                    ' A String without '%' still matches only that exact text. Besides '%', the
                    ' characters '_' and '[' in the value are also pattern characters to SQL
                    ' Server's LIKE. For example, the value "%alarm%" gives "[ReturnTemplateText]
                    ' LIKE @ReturnTemplateText" and matches any text containing "alarm".
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a String gets an equality test. This includes
                    ' Nothing, DBNull.Value, a Char and a SqlString, since a SqlString is a
                    ' structure and not a String.
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' The guard avoids a bare " WHERE " when no parameters were given. Mixed
                ' conditions are joined with AND, so one string and one integer parameter give "
                ' WHERE [ReturnTemplateText] LIKE @ReturnTemplateText AND [ReturnTemplateID] =
                ' @ReturnTemplateID".
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillLikeSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Uses the LIKE clause to fill a DataSet with the sorted results from 
    ''' table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillLikeSort( _
                            ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' The WHERE clause is built the same way as in FillLike: String values get LIKE and
            ' all other values get equality. Column names come from the parameter names with '@'
            ' trimmed from both ends. With an empty parameter list, only the ORDER BY below is
            ' added.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name must start with '@' so that the text placed in the statement matches
                ' the parameter added to the command by AddRange.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This Throw leaves the method before ORDER BY is appended or a command is
                    ' created. The Catch below then wraps it in the generic retrieval error.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                ' If the parameter value is a string, use the LIKE keyword
                ' and assume the caller formatted the string value with embedded
                ' percents as needed. (This allows LIKE comparisons with
                ' wildcards in the interior of the string).
                If TypeOf spParam.Value Is String Then
                    ' The caller controls matching through the string itself. A value with no
                    ' wildcard behaves as an exact match, while '%', '_' and '[' act as patterns
                    ' anywhere in the string.
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    ' Values of any other type, including Nothing and DBNull.Value, fall through
                    ' to "=". A string wrapped in a SqlString is one such case.
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' WHERE is appended only when at least one element exists, and it must be in place
                ' before the ORDER BY appended next. Three parameters give three conditions joined
                ' by two ANDs.
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Append the ORDER BY clause to the SQL statement
            strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

#End Region

#Region "Table ReturnTemplates Select Methods - By Sql Connection and Primary Key"

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Fill
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">Sql connection to be used</param>
    ''' <param name="intReturnTemplateID">Cannot be NULL</param>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal intReturnTemplateID As Integer)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]" & _
                                         " WHERE [ReturnTemplateID] = @ReturnTemplateID"
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                ' Set the parameter value
                CM.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with sorted results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="scConnection">Sql connection to be used</param>
    ''' <param name="intReturnTemplateID">Cannot be NULL</param>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillSort( _
                            ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal intReturnTemplateID As Integer)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]" & _
                                         " WHERE [ReturnTemplateID] = @ReturnTemplateID" & _
                                         " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a Command object from the Connection
            Using CM As New SqlClient.SqlCommand(strSelectCmd, scConnection)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                ' Set the parameter value
                CM.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

#End Region

#Region "Table ReturnTemplates Select Methods - By Sql Connection and Transaction"

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Fill
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">Sql connection to be used</param>
    ''' <param name="stTransaction">Sql transaction to be used</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create a Command object from the Connection and Transaction
            Using CM As New SqlClient.SqlCommand( _
                                    strSelectCmd, scConnection, stTransaction)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="scConnection">Sql connection to be used</param>
    ''' <param name="stTransaction">Sql transaction to be used</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillSort( _
                            ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]" & _
                                         " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a Command object from the Connection and Transaction
            Using CM As New SqlClient.SqlCommand( _
                                    strSelectCmd, scConnection, stTransaction)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Fill
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="stTransaction">Sql transaction to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' The parameters are added to a command that runs inside stTransaction. ADO.NET
            ' requires that transaction to belong to scConnection, otherwise execution fails with
            ' an InvalidOperationException, which the Catch below wraps. Each parameter becomes
            ' "[Column] = @Column", with '@' trimmed from both ends of the name. An empty
            ' parameter list gives an unfiltered read of the whole table inside the transaction.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A missing '@' is caught here, before the command is enlisted in the transaction
                ' or sent to the server, so nothing is run for a badly named parameter.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Being inside the Try, this exception reaches the caller only as the inner
                    ' exception of the wrapped "retrieving data" error. The transaction itself is
                    ' neither committed nor rolled back here.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                astrWhereElements.Add("[" & _
                                      spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & spParam.ParameterName)
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' The guard keeps a bare " WHERE " out of the statement when there are no
                ' parameters. Parameters @A and @B give " WHERE [A] = @A AND [B] = @B".
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Create a Command object from the Connection and Transaction
            Using CM As New SqlClient.SqlCommand( _
                                    strSelectCmd, scConnection, stTransaction)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="stTransaction">Sql transaction to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillSort( _
                            ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' These WHERE elements use equality only. The column name is the parameter name with
            ' every leading and trailing '@' removed. No parameters leaves only the ORDER BY
            ' below, so all rows are returned sorted within the transaction.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The '@' must be present so that the name written into the statement is the same
                ' one AddRange registers on the command.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The Catch below turns this into the generic retrieval ApplicationException,
                    ' with this message kept in its InnerException.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                astrWhereElements.Add("[" & _
                                      spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                      "] = " & spParam.ParameterName)
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' WHERE must be fully built before ORDER BY is appended next, because SQL Server
                ' accepts only that order. When the list is empty this step is skipped and the
                ' statement goes straight to ORDER BY.
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Append the ORDER BY clause to the SQL statement
            strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a Command object from the Connection and Transaction
            Using CM As New SqlClient.SqlCommand( _
                                    strSelectCmd, scConnection, stTransaction)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub


    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillLike
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="stTransaction">Sql transaction to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillLike( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' Column names come from the parameter names with '@' trimmed from both ends. String
            ' values get LIKE and all others get equality, inside the given transaction. An empty
            ' parameter array skips the loop and returns the whole table.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The check comes before the LIKE or equality choice, so a badly named parameter
                ' never reaches the statement or the transaction.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The outer Catch wraps this in the retrieval error. Callers looking for the
                    ' name problem must read the InnerException.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                ' If the parameter value is a string, use the LIKE keyword
                ' and assume the caller formatted the string value with embedded
                ' percents as needed. (This allows LIKE comparisons with
                ' wildcards in the interior of the string).
                If TypeOf spParam.Value Is String Then
                    ' LIKE is chosen from the runtime type of Value only. A String without
                    ' wildcards matches just that text, and '%', '_' and '[' inside it act as SQL
                    ' Server pattern characters.
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    ' Nothing, DBNull.Value, numbers, dates and SqlString values all get "="
                    ' rather than LIKE.
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' The guard avoids an empty " WHERE ". A string parameter and an integer parameter
                ' give one LIKE condition and one "=" condition joined by AND.
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Create a Command object from the Connection and Transaction
            Using CM As New SqlClient.SqlCommand( _
                                    strSelectCmd, scConnection, stTransaction)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : FillLikeSort
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Uses the LIKE clause to fill a DataSet with the sorted results from 
    ''' table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled.</param>
    ''' <param name="strOrderBy">ORDER BY clause (minus the ORDER BY 
    ''' keywords)</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="stTransaction">Sql transaction to be used.</param>
    ''' <param name="aspParams">Sql parameters by which to qualify the 
    ''' data to be returned.</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub FillLikeSort( _
                            ByVal dsDataSet As DataSet, _
                            ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]"
            '
            ' Create the WHERE clause, appending any parameter names to the 
            ' [ReturnTemplates] column names.
            Dim astrWhereElements As New List(Of String)
            ' String values get LIKE and all other values get equality. Column names are the
            ' parameter names with '@' trimmed from both ends. With no parameters, the statement
            ' reads all rows, sorted by the ORDER BY below, within stTransaction.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The leading '@' is needed so that the name embedded in the statement matches the
                ' parameter that AddRange puts on the command.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown before ORDER BY is appended and before any command exists. The Catch
                    ' below wraps it in the generic retrieval error.
                    Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Build the WHERE clause elements.
                ' If the parameter value is a string, use the LIKE keyword
                ' and assume the caller formatted the string value with embedded
                ' percents as needed. (This allows LIKE comparisons with
                ' wildcards in the interior of the string).
                If TypeOf spParam.Value Is String Then
                    ' A String value is passed to LIKE exactly as given, so the caller places any
                    ' wildcards. For example, "Stop%" matches every text beginning with "Stop",
                    ' and a '_' in the value matches any single character.
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a String falls through to "=". This includes Nothing
                    ' and DBNull.Value.
                    astrWhereElements.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            '
            ' Append the WHERE clause to the SQL statement
            If astrWhereElements.Count > 0 Then
                ' WHERE has to be complete before the ORDER BY appended next. When the list is
                ' empty it is left out entirely rather than written as a bare " WHERE ".
                strSelectCmd &= " WHERE " & _
                    Join(astrWhereElements.ToArray, " AND ")
            End If
            '
            ' Append the ORDER BY clause to the SQL statement
            strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)
            '
            ' Create a Command object from the Connection and Transaction
            Using CM As New SqlClient.SqlCommand( _
                                    strSelectCmd, scConnection, stTransaction)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                '
                ' Add the arguments passed as parameter values.
                CM.Parameters.AddRange(aspParams)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Fill
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fills a DataSet with the results from table [ReturnTemplates].
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled</param>
    ''' <param name="scConnection">Sql connection to be used</param>
    ''' <param name="stTransaction">Sql transaction to be used</param>
    ''' <param name="intReturnTemplateID">Cannot be NULL</param>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub Fill( _
                            ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal intReturnTemplateID As Integer)
        '
        Try
            '
            ' Define the SQL statement to SELECT from table [ReturnTemplates]
            Dim strSelectCmd As String = "SELECT" & _
                                             " [ReturnTemplateID]" & _
                                             ", [ReturnTemplateText]" & _
                                         " FROM [ReturnTemplates]" & _
                                         " WHERE [ReturnTemplateID] = @ReturnTemplateID"
            '
            ' Create a Command object from the Connection and Transaction
            Using CM As New SqlClient.SqlCommand( _
                                    strSelectCmd, scConnection, stTransaction)
                '
                ' Set the command timeout.
                CM.CommandTimeout = 15
                ' Set the parameter value
                CM.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                '
                ' Create a DataAdapter to fill the DataTable
                Using DA As New SqlClient.SqlDataAdapter(CM)
                    '
                    ' Fill the DataTable
                    DA.Fill(dsDataSet, "ReturnTemplates")
                    '
                End Using
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Fill: Error " & _
                    "retrieving data from table ""ReturnTemplates"": " & _
                        exErr.Message, exErr)
            '
        End Try
        '
    End Sub

#End Region

#End Region

#Region "Table ReturnTemplates Delete Methods"

#Region "Table ReturnTemplates Delete Methods - By Non-Mapped Primary Key"

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Delete
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes a record from table [ReturnTemplates] by a single-column PK that is not 
    ''' mapped to the DataTable.
    ''' </summary>
    ''' <param name="intReturnTemplateID">ID of the row to be deleted</param>
    ''' <remarks>
    ''' 1. Deletes the row.
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------

    Friend Shared Sub Delete(ByVal intReturnTemplateID As Integer)
        '
        Try
            '
            ' Create the SQL statement to DELETE the row
            Dim strDeleteCmd As String = "DELETE FROM [ReturnTemplates]" & _
                                        " WHERE [ReturnTemplateID] = @ReturnTemplateID"
            '
            ' Create a connection and open it
            Using CN As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                '
                CN.Open()
                '
                ' Create a Command object from the Connection
                Using CM As New SqlClient.SqlCommand(strDeleteCmd, CN)
                    '
                    ' Set the command timeout.
                    CM.CommandTimeout = 15
                    '
                    ' Add the parameter value
                    CM.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                    ' Execute the DELETE command
                    CM.ExecuteNonQuery()
                    '
                End Using
                '
                ' Close the connection
                CN.Close()
                '
            End Using
            '
        Catch exThread As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Delete: Error deleting data from " & _
                    "table ""ReturnTemplates"": " & _
                         exErr.Message, exErr)
            '
        End Try
        '
    End Sub

#End Region

#Region "Table ReturnTemplates Delete Methods - By Sql Parameters"

    ''' -----------------------------------------------------------------------------
    '''   Project   : clsRalbetoDbReturnTemplates
    '''   Procedure : Delete
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from table [ReturnTemplates] by a column list.
    ''' All parameters given are used to select the records to be deleted.
    ''' </summary>
    ''' <param name="aspParams">Parameters for the WHERE clause</param>
    ''' <remarks>
    ''' 1. Deletes the matching rows.
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="6/21/2016">Added this procedure header</revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    ''' 
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlClient.SqlParameter())
        '
        Try
            '
            ' Create the beginning of the SQL statement to DELETE the row
            Dim strDeleteCmd As String = "DELETE FROM [ReturnTemplates]"
            '
            ' Create a connection and open it
            Using CN As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                '
                CN.Open()
                '
                ' Build the individual WHERE clause elements.
                Dim astrWhereElements As New List(Of String)
                ' The connection is already open while the WHERE clause is built, so a rejected
                ' name still opens and then closes a connection. Each parameter becomes "[Column]
                ' = @Column", with '@' trimmed from both ends of the name. A call with no
                ' arguments passes an empty array, so the loop adds nothing.
                For Each spParam As SqlClient.SqlParameter In aspParams
                    '
                    ' All parameters represent columns of table [ReturnTemplates].
                    ' The parameter names must be the same as the (case-sensitive) column name
                    ' with an '@' in front of the parameter names.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' The Using block disposes the open connection as this exception leaves
                        ' it. The Catch below wraps the exception in a "deleting data"
                        ' ApplicationException, and no row is deleted.
                        Throw New System.ApplicationException("Parameter name " & _
                        "missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    '
                    ' Build the WHERE clause elements.
                    astrWhereElements.Add("[" & _
                                          spParam.ParameterName.Trim(New Char() {"@"c}) & _
                                          "] = " & _
                                          spParam.ParameterName)
                    '
                Next
                ' Build the WHERE clause
                If astrWhereElements.Count > 0 Then
                    ' With no parameters no WHERE clause is added, and the DELETE removes every
                    ' row in [ReturnTemplates]. With parameters @A and @B, only rows matching both
                    ' are deleted: " WHERE [A] = @A AND [B] = @B".
                    strDeleteCmd &= " WHERE " & _
                        Join(astrWhereElements.ToArray, " AND ")
                End If
                '
                ' Create a Command object from the Connection
                Using CM As New SqlClient.SqlCommand(strDeleteCmd, CN)
                    '
                    ' Set the command timeout.
                    CM.CommandTimeout = 15
                    '
                    ' Add the arguments passed as parameter values.
                    CM.Parameters.AddRange(aspParams)
                    ' Execute the DELETE command
                    CM.ExecuteNonQuery()
                    '
                End Using
                '
                ' Close the connection
                CN.Close()
                '
            End Using
            '
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Let a thread abort pass through unchanged.
            Throw
        Catch exErr As Exception
            '
            ' Reraise the error
            Throw New System.ApplicationException( _
                "clsRalbetoDbReturnTemplates.Delete: Error deleting data from " & _
                    "table ""ReturnTemplates"": " & _
                         exErr.Message, exErr)
            '
        End Try
        '
    End Sub

#End Region

#End Region

End Class
