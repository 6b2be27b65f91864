Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbBoningEntry

#Region "Methods - GET DataSet"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing all records.
    ''' </summary>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet() As clsDsBoningEntry
        ' Returns every row of BoningEntry in a new clsDsBoningEntry. An empty table gives an
        ' empty dataset, not an error.
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds. When it expires, the resulting SqlException is
                    ' wrapped by the catch below like any other failure.
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsBoningEntry
                        ' Rows go into the dataset table named "BoningEntry". If the dataset has
                        ' no table by that name, Fill adds one.
                        sdaAdapter.Fill(GetDataSet, "BoningEntry")
                    End Using
                End Using
                ' End Using disposes the connection on every path, including when Fill throws, so
                ' this Close matters only on the normal path.
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' The abort is rethrown as is so it is not reported as a data error. The runtime would
            ' raise it again at the end of the catch in any case.
            Throw
        Catch Ex As Exception
            ' Every other failure, including the validation throws inside the Try, becomes an
            ' ApplicationException. It keeps the original as InnerException and appends the
            ' original message.
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing all records.
    ''' </summary>
    ''' <param name="strOrderBy">Column to sort on.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsBoningEntry
        ' Returns every row, sorted by the caller's ORDER BY text. That text is checked first
        ' because it is concatenated into the SQL, not passed as a parameter.
        Try
            ' The pattern admits only column names, each with an optional ASC or DESC. A list
            ' like "[fldBoningEntryDate] DESC, fldOperatorCode" passes, while any text with a
            ' quote, semicolon, hyphen or parenthesis is refused before any SQL is built. An
            ' empty string fails because of the "+", and Nothing makes Regex.IsMatch throw
            ' ArgumentNullException.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' This throw is inside the Try, so the catch-all below wraps it. Callers receive
                ' an ApplicationException whose message starts with the method prefix and whose
                ' InnerException holds this one.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The order text goes in verbatim, so several columns and DESC are allowed, and any
            ' column name must exist or SQL Server fails the query.
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry] " & _
             "ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsBoningEntry
                        sdaAdapter.Fill(GetDataSetSort, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing records matching the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        ' Exact-match overload: each parameter becomes one equality condition on the column of the
        ' same name. Values always travel as parameters and are never joined into the text.
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            ' Every name must start with '@'. The first name without it stops the call before any
            ' connection is opened, and the parameters that came before it are not used.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with its '@' trimmed, so
                ' "@fldOperatorCode" becomes "[fldOperatorCode] = @fldOperatorCode". Parameter
                ' names must therefore spell a real BoningEntry column, or SQL Server rejects the
                ' query when it runs.
                aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
            Next
            If aListFields.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every supplied value. With
                ' no parameters there is no WHERE clause and every row comes back.
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A SqlParameter can sit in only one command's parameter collection, and
                    ' disposing the command does not detach it. Callers need fresh parameter
                    ' objects for each call rather than passing ones already used.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsBoningEntry
                        sdaAdapter.Fill(GetDataSet, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing records matching the specified parameters.
    ''' </summary>
    ''' <param name="strOrderBy">Column to sort on.</param>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        ' Same filter as the exact-match overload, followed by the caller's ORDER BY.
        Try
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
            Next
            If aListFields.Count > 0 Then
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            ' The sort text is checked after the WHERE clause is assembled but before the
            ' connection opens, so a rejected order never reaches the server.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY has to follow WHERE, which is why it is appended last.
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsBoningEntry
                        sdaAdapter.Fill(GetDataSetSort, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing records matching the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        ' Pattern-match overload: string values are compared with LIKE and all other values with
        ' "=". The dataset is filled the same way as in the exact-match overload.
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value, not on SqlDbType. A String value is
                ' compared with LIKE, so the caller supplies any "%" or "_" wildcards, and a
                ' string without wildcards behaves as equality. Every other value, including
                ' DBNull, takes the "=" branch.
                If TypeOf spParam.Value Is System.String Then
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " LIKE ", spParam.ParameterName))
                Else
                    ' A DBNull value gives "= NULL", which matches no row under SQL Server's
                    ' default ANSI_NULLS setting.
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
                End If
            Next
            If aListFields.Count > 0 Then
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLike = New clsDsBoningEntry
                        sdaAdapter.Fill(GetDataSetLike, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing records matching the specified parameters.
    ''' </summary>
    ''' <param name="strOrderBy">Column to sort on.</param>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBoningEntry
        ' Pattern-match filter followed by the caller's ORDER BY. The sort text is checked after
        ' the WHERE clause is built and before the connection opens.
        Try
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is System.String Then
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " LIKE ", spParam.ParameterName))
                Else
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
                End If
            Next
            If aListFields.Count > 0 Then
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' Appended after the WHERE clause, as SQL requires.
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDsBoningEntry
                        sdaAdapter.Fill(GetDataSetLikeSort, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing records matching the specified parameters.
    ''' </summary>
    ''' <param name="lngfldBoningEntryID">Identifier of the record to get.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal lngfldBoningEntryID As Long) As clsDsBoningEntry
        ' Returns the rows whose fldBoningEntryID equals the argument. An unknown identifier gives
        ' an empty dataset, not an error.
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry] " & _
             "WHERE [fldBoningEntryID] = @fldBoningEntryID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue takes the parameter type from the Long argument, so the
                    ' identifier is sent as bigint.
                    scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDsBoningEntry
                        sdaAdapter.Fill(GetDataSet, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Set containing the record with the specified identifier.
    ''' </summary>
    ''' <param name="strOrderBy">Column to sort on.</param>
    ''' <param name="lngfldBoningEntryID">Identifier of the record to get.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldBoningEntryID As Long) As clsDsBoningEntry
        ' Same identifier filter with an ORDER BY. The sort text is checked before the SQL string
        ' is built.
        Try
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry] " & _
             "WHERE [fldBoningEntryID] = @fldBoningEntryID" & _
             " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDsBoningEntry
                        sdaAdapter.Fill(GetDataSetSort, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataSet: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region "Methods - GET RECORD"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve a specific record into a dataset.
    ''' </summary>
    ''' <param name="lngfldBoningEntryID">Identifier of the record to get.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal lngfldBoningEntryID As Long) As clsDsBoningEntry
        ' Same query as GetDataSet(Long). Failures are reported under the GetRecord prefix
        ' instead.
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry] " & _
             "WHERE [fldBoningEntryID] = @fldBoningEntryID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsBoningEntry
                        sdaAdapter.Fill(GetRecord, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetRecord: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve a record matching the specified parameters into a dataset.
    ''' </summary>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntry
        ' Every matching row is filled, not only the first. A caller expecting a single record has
        ' to check the row count, which is zero when nothing matches.
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same name-to-column rule as in GetDataSet: "@fldBoningEntryBodyNumber" becomes
                ' "[fldBoningEntryBodyNumber] = @fldBoningEntryBodyNumber".
                aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
            Next
            If aListFields.Count > 0 Then
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsBoningEntry
                        sdaAdapter.Fill(GetRecord, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetRecord: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve a record matching the specified parameters into a dataset.
    ''' </summary>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>Filled dataset</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntry
        ' Pattern-match version of GetRecord. String values use LIKE, so a pattern such as "12%"
        ' can fill several rows.
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataSetLike, the choice between LIKE and "=" depends only on whether
                ' Value holds a String.
                If TypeOf spParam.Value Is System.String Then
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " LIKE ", spParam.ParameterName))
                Else
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
                End If
            Next
            If aListFields.Count > 0 Then
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsBoningEntry
                        sdaAdapter.Fill(GetRecordLike, "BoningEntry")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetRecord: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region "Methods - GET DataROW"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Row containing all fields.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <returns>First data row found, or Nothing</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbBoningEntry.clsDrBoningEntry
        ' Set before the Try so that the function yields Nothing when the query returns no rows.
        GetDataRow = Nothing
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
                 "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
                 "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
                 "FROM [BoningEntry]"
            ' The connection belongs to the caller and is not disposed here. SqlDataAdapter.Fill
            ' opens a closed connection and closes it again afterwards, and leaves an open one
            ' open, so the caller's connection state is unchanged.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtBoningEntry As New clsDtBoningEntry
                        sdaAdapter.Fill(dtBoningEntry)
                        ' Only the first row is returned, and with no ORDER BY the server decides
                        ' which row comes first. An empty result leaves the Nothing set at the
                        ' start, and a failed cast is wrapped like any other error below.
                        If dtBoningEntry.Rows.Count > 0 Then GetDataRow = CType(dtBoningEntry.Rows(0), clsDbBoningEntry.clsDrBoningEntry)
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataRow: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Row containing some fields.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>First data row found, or Nothing</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBoningEntry.clsDrBoningEntry
        ' Returns the first row matching every supplied value, or Nothing. It runs on the caller's
        ' connection, which is left in the state it was passed in.
        GetDataRow = Nothing
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column comes from the parameter name, so "@fldOperatorCode" filters on
                ' [fldOperatorCode].
                aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
            Next
            If aListFields.Count > 0 Then
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters join this command's collection, so the same objects cannot be
                ' passed to another call afterwards.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtBoningEntry As New clsDtBoningEntry
                        sdaAdapter.Fill(dtBoningEntry)
                        ' With several matches, which row is first depends on the server's order,
                        ' since no ORDER BY is added.
                        If dtBoningEntry.Rows.Count > 0 Then GetDataRow = CType(dtBoningEntry.Rows(0), clsDbBoningEntry.clsDrBoningEntry)
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataRow: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get a Data Row containing some fields.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object.</param>
    ''' <param name="aspParams">Values to search for.</param>
    ''' <returns>First data row found, or Nothing</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBoningEntry.clsDrBoningEntry
        ' Pattern-match version of GetDataRow. String values use LIKE, other values use "=", and
        ' only the first matching row is returned.
        GetDataRowLike = Nothing
        Try
            ' ************************************************************************************************
            ' * WARNING COMMENT
            ' ************************************************************************************************
            ' * The following database SQL query may not return data in a proper order. If your query
            ' * requires results to be sorted (eg: for a combo list), call the GetDataSetSort method
            ' * and include an ORDER BY clause.
            ' ************************************************************************************************
            Dim strSQL As String
            Dim aListFields As New List(Of String)
            strSQL = "SELECT [fldBoningEntryID], [fldBoningEntryDate], " & _
             "[fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], " & _
             "[fldBoningEntryStatusID], [fldBoningEntrySize] " & _
             "FROM [BoningEntry]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is System.String Then
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " LIKE ", spParam.ParameterName))
                Else
                    aListFields.Add(String.Concat("[", spParam.ParameterName.Trim(New Char() {CChar("@")}), "]", " = ", spParam.ParameterName))
                End If
            Next
            If aListFields.Count > 0 Then
                strSQL &= " WHERE " & Join(aListFields.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created per call and only its first row is handed back. That
                    ' row is cast to clsDrBoningEntry.
                    Using dtBoningEntry As New clsDtBoningEntry
                        sdaAdapter.Fill(dtBoningEntry)
                        ' If no row matches, the Nothing assigned at the start is returned.
                        If dtBoningEntry.Rows.Count > 0 Then GetDataRowLike = CType(dtBoningEntry.Rows(0), clsDbBoningEntry.clsDrBoningEntry)
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.GetDataRow: Error retrieving data from table ""BoningEntry"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

End Class
