' Reads rows of the CompanyContact table into typed ADO.NET containers. The GetDataSet,
' GetDataSetSort, GetRecord and Like functions fill a new clsRalbetoDsCompanyContact through a
' SqlDataAdapter, while the GetDataRow functions run inside the caller's SqlTransaction and return
' only the first row of a clsRalbetoDtCompanyContact table, or Nothing. The filtered functions
' turn each SqlParameter into a WHERE term named after the parameter without its '@', and join the
' terms with AND; the Like functions use LIKE for string values. The Sort functions append an
' ORDER BY built by OrderByTerm after any WHERE clause. Every function uses a 15 second command
' timeout and wraps failures other than thread aborts in an ApplicationException that keeps the
' original as InnerException.
Imports System.Data.SqlClient
Imports System.Data.SqlDbType

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact
    ''' <summary>
    ''' Gets a dataset containing all rows from the table that match the parameters
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <returns>A dataset containing all rows from the table</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompanyContact
        ' The statement text starts as a fixed SELECT of 19 columns and gains a WHERE clause only
        ' when parameters are passed.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        Try
            ' The list gets one WHERE term per parameter, in argument order. When it stays empty,
            ' no WHERE is added and the whole table is read.
            lstWhere = New List(Of String)

            ' Fill matches result columns to the typed table by name, so the order of this list
            ' does not change which field gets which value (Wednesday after Completed, for
            ' example). The same list is written out in every function here, so adding or removing
            ' a column means editing each copy.
            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' Each parameter name doubles as a column name. A parameter @CompanyID with value 7
            ' becomes the term [CompanyID] = @CompanyID, and the value 7 goes to the server as a
            ' parameter, not as text.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped by the
                    ' general catch below, after the method prefix. An empty name fails here too.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, and the square brackets keep the
                ' bare column name usable as an identifier.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' For example, @CompanyID and @CompanyContactInactive give WHERE [CompanyID] =
                ' @CompanyID AND [CompanyContactInactive] = @CompanyContactInactive, so a row must
                ' match every parameter to be returned.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                ' The limit is fifteen seconds, half the SqlCommand default of 30. A slower query
                ' fails with a timeout SqlException, which the catch below wraps.
                scmdTemp.CommandTimeout = 15
                ' The caller's SqlParameter objects are added as they are. A SqlParameter can sit
                ' in only one SqlParameterCollection at a time, so each call needs its own
                ' parameter objects.
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    ' A new typed dataset is created on each call. The table name given to Fill
                    ' directs the rows into its CompanyContact table.
                    GetDataSet = New clsRalbetoDsCompanyContact
                    ' Fill opens a closed connection and closes it again afterwards, and leaves an
                    ' open one open. No transaction is set, so SqlClient refuses this command on a
                    ' connection that has a pending local transaction.
                    sdaTemp.Fill(GetDataSet, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged, so they are not turned into an
            ' ApplicationException.
            Throw
        Catch exError As Exception
            ' Every other failure is rethrown with a method prefix and the table name, with the
            ' original kept as InnerException. That includes a bad parameter name, SQL errors and
            ' timeouts.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Gets a dataset containing all rows from the table sorted by a given field
    ''' </summary>
    ''' <param name="strOrderBy">The field to sort the dataset by</param>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <returns>A dataset containing all rows from the table</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompanyContact
        ' The query is built as in the ParamArray GetDataSet, with an ORDER BY appended after the
        ' filter.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        Try
            lstWhere = New List(Of String)
     
            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' These are the same equality terms as in GetDataSet. The WHERE must come before the
            ' ORDER BY, which is why the sort text is added only after this loop.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' With a single @CompanyID parameter the text becomes ... FROM [CompanyContact]
                ' WHERE [CompanyID] = @CompanyID, and the ORDER BY follows.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' strOrderBy is appended exactly as given, so it must be a valid SQL Server ORDER BY
            ' list, such as "[CompanyContactLastName], [CompanyContactFirstName]".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Whatever OrderByTerm returns becomes part of the statement text, not a parameter. A
            ' column name in it that CompanyContact lacks makes the query fail, and the catch
            ' wraps that error.
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetDataSetSort = New clsRalbetoDsCompanyContact
                    ' Fill adds rows in the order the server sends them, so the dataset's table
                    ' keeps the requested sort.
                    sdaTemp.Fill(GetDataSetSort, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Gets a ADO.NET dataset containing all rows that match the parameters
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <param name="aspParams">The SqlParameters used to select the data</param>
    ''' <returns>A ADO.NET dataset</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompanyContact
        ' The query is built like GetDataSet, but string values are matched by pattern.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        Try
            lstWhere = New List(Of String)

            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' Each parameter still needs the leading '@', which is checked before the operator is
            ' chosen.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen from the runtime type of Value, not from the parameter's
                ' SqlDbType. Only a String value gets LIKE, and any % or _ wildcards must already
                ' be in that value, because none are added here.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Integers, Booleans, dates, DBNull and Nothing all take '='. A DBNull value
                    ' gives = NULL, which is never true under SQL Server's default ANSI_NULLS
                    ' setting, so such a filter returns no rows.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                ' For example, @CompanyContactFirstName = "J%" and @CompanyID = 3 give WHERE
                ' [CompanyContactFirstName] LIKE @CompanyContactFirstName AND [CompanyID] =
                ' @CompanyID, which returns the contacts of company 3 whose first name starts with
                ' J.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                ' Each placeholder in the WHERE text reuses ParameterName, so the parameters added
                ' here always line up with their terms.
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetDataSetLike = New clsRalbetoDsCompanyContact
                    ' All matching rows are returned. An empty result still leaves an empty
                    ' CompanyContact table in the dataset.
                    sdaTemp.Fill(GetDataSetLike, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Gets a ADO.NET dataset containing all rows that match the parameters
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <param name="aspParams">The SqlParameters used to select the data</param>
    ''' <returns>A ADO.NET dataset</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompanyContact
        ' This combines the LIKE filtering of GetDataSetLike with the ORDER BY of GetDataSetSort.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        Try
            lstWhere = New List(Of String)

            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' The loop builds the same WHERE terms as GetDataSetLike, one per parameter.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made per parameter, so a call can mix pattern terms and exact
                ' terms, all joined by AND.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                ' Only after the filter is complete can the sort clause follow it.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' strOrderBy is appended exactly as given and must be a valid ORDER BY list. An empty
            ' string leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The server does both the pattern filtering and the sorting, and the adapter only
            ' copies the result.
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetDataSetLikeSort = New clsRalbetoDsCompanyContact
                    ' Rows enter the dataset's CompanyContact table in the sorted order.
                    sdaTemp.Fill(GetDataSetLikeSort, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Gets a ADO.NET dataset containing the selected row
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <param name="intCompanyContactID">The value of the  key field used to select the record</param>
    ''' <returns>A ADO.NET dataset</returns>
      Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal intCompanyContactID As Integer) As clsRalbetoDsCompanyContact
        ' This overload looks up one contact by its ID and needs no caller-built parameters.
        Dim strSQL As String

        Try
            ' The filter is part of the fixed text, and only the ID is supplied as a value. If no
            ' contact has that ID, the result is an empty table, not an error.
            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact] " & _
                        "WHERE [CompanyContactID] = @CompanyContactID"

            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the Integer argument. A call such as
                ' GetDataSet(conn, 5) picks this overload, because an Integer does not fit the
                ' SqlParameter ParamArray.
                scmdTemp.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetDataSet = New clsRalbetoDsCompanyContact
                    ' On success the dataset is never Nothing. The caller checks the row count of
                    ' its CompanyContact table to see whether the ID was found.
                    sdaTemp.Fill(GetDataSet, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Gets a ADO.NET dataset containing the selected row
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <param name="intCompanyContactID">The value of the  key field used to select the record</param>
    ''' <returns>A ADO.NET dataset</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                           ByVal intCompanyContactID As Integer) As clsRalbetoDsCompanyContact
        ' This is the key lookup of the Integer GetDataSet with the ORDER BY of the other Sort
        ' functions.
        Dim strSQL As String

        Try
            ' The ORDER BY is written straight after the WHERE in the fixed text. Because the
            ' WHERE selects one ID value, the sort only orders the rows that share that ID.
            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact] " & _
                        "WHERE [CompanyContactID] = @CompanyContactID " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                ' The ID is the only value bound, and OrderByTerm's output is part of the
                ' statement text.
                scmdTemp.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetDataSetSort = New clsRalbetoDsCompanyContact
                    ' The result has the same shape as the Integer GetDataSet, and rows are kept
                    ' in the order returned.
                    sdaTemp.Fill(GetDataSetSort, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataSet: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Gets a dataset containing the selected row
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <param name="intCompanyContactID">The value of the  key field used to select the record</param>
    ''' <returns>A ADO.NET dataset</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                      ByVal intCompanyContactID As Integer) As clsRalbetoDsCompanyContact
        ' This builds the same keyed query as the Integer GetDataSet and returns a dataset of the
        ' same type.
        Dim strSQL As String

        Try
            ' The selection is fixed to the CompanyContactID column, so no parameter names are
            ' checked here.
            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact] " & _
                        "WHERE [CompanyContactID] = @CompanyContactID"

            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                ' The name @CompanyContactID must match the placeholder written at the end of the
                ' WHERE clause.
                scmdTemp.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetRecord = New clsRalbetoDsCompanyContact
                    ' A missing ID gives an empty table in the returned dataset, not Nothing.
                    sdaTemp.Fill(GetRecord, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Errors carry the GetRecord prefix, which keeps its failures apart from those of the
            ' GetDataSet functions.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    '''  Gets a ADO.NET dataset containing all rows that match the parameters
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <param name="aspParams">The SqlParameters used to select the data</param>
    ''' <returns>A ADO.NET dataset</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompanyContact
        ' Despite the single-record name, this filters with '=' exactly as the ParamArray
        ' GetDataSet does.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        Try
            lstWhere = New List(Of String)

            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' Every term uses '='. Passing only @CompanyContactID gives a single-ID lookup, while
            ' other columns can match several rows, and all of them are returned.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' With no parameters the whole table is read, just as in GetDataSet.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                ' Here too the caller's SqlParameter objects become owned by this command's
                ' collection.
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetRecord = New clsRalbetoDsCompanyContact
                    ' The dataset can hold any number of rows. Nothing here enforces a single
                    ' record.
                    sdaTemp.Fill(GetRecord, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    '''  Gets a ADO.NET dataset containing all rows that match the parameters, using LIKE for string values
    ''' </summary>
    ''' <param name="scConnection">The connection to the database</param>
    ''' <param name="aspParams">The SqlParameters used to select the data</param>
    ''' <returns>A ADO.NET dataset</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompanyContact
        ' This is the pattern-matching form of GetRecord, built like GetDataSetLike.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        Try
            lstWhere = New List(Of String)

            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' Names without a leading '@' are rejected before any SQL is sent.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This applies the same rule as GetDataSetLike: String values are matched with
                ' LIKE, and all other values with '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                ' For example, @CompanyContactLastName = "B%" alone gives WHERE
                ' [CompanyContactLastName] LIKE @CompanyContactLastName, which matches every last
                ' name starting with B.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scmdTemp As New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 15
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    GetRecordLike = New clsRalbetoDsCompanyContact
                    ' Every row matching the patterns is returned, not only one.
                    sdaTemp.Fill(GetRecordLike, "CompanyContact")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failures are reported with the GetRecord prefix, together with the original
            ' exception.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetRecord: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Reads the whole CompanyContact table inside the caller's transaction and returns its first
    ''' row, or Nothing when the table is empty. There is no ORDER BY, so which row comes first is
    ''' not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsRalbetoDrCompanyContact
        Dim strSQL As String

        ' The result stays Nothing unless Fill returns at least one row. A caller must check for
        ' Nothing before using it.
        GetDataRow = Nothing
        Try
            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' Passing the transaction enlists the command in it. SqlClient rejects a command on a
            ' connection with a pending local transaction unless the command carries that
            ' transaction, and the transaction must belong to scConnection.
            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 15
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    ' The typed table is filled directly, with no dataset around it. It is
                    ' disposed when the block ends, but the returned row still refers to it
                    ' through its Table property.
                    Using dtTemp As New clsRalbetoDtCompanyContact
                        ' Every row of the table is fetched, even though at most one is handed
                        ' back.
                        sdaTemp.Fill(dtTemp)
                        If dtTemp.Rows.Count() > 0 Then
                            ' Only the first row is returned. DirectCast relies on the typed table
                            ' creating its rows as clsRalbetoDrCompanyContact.
                            GetDataRow = DirectCast(dtTemp.Rows(0), clsRalbetoDrCompanyContact)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped, as in the dataset functions.
            Throw
        Catch exError As Exception
            ' A failure here leaves the caller's transaction open, and deciding whether to roll it
            ' back is left to the caller.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Retrieves a Data Row based on the conditions provided
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the Database</param>
    ''' <param name="stTransaction">SqlTransaction used to run the query</param>
    ''' <param name="aspParams">Parameters that are used to select the record</param>
    ''' <returns>The data row for the record found</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompanyContact
        ' This builds the equality filter of GetRecord, but returns a single row read inside the
        ' caller's transaction.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        GetDataRow = Nothing
        Try
            lstWhere = New List(Of String)

            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' Each parameter adds an equality term. Passing @CompanyContactID = 12 selects the
            ' rows whose ID is 12.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' With no parameters this behaves like the overload without a ParamArray and
                ' returns the first row of the whole table.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The command runs on the given connection and transaction, so reads see the
            ' transaction's own uncommitted changes.
            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 15
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    Using dtTemp As New clsRalbetoDtCompanyContact
                        ' The whole result is fetched into the typed table before the first row is
                        ' picked.
                        sdaTemp.Fill(dtTemp)
                        If dtTemp.Rows.Count() > 0 Then
                            ' Only the first returned row is kept, and further matches are
                            ' dropped. No ORDER BY fixes which row that is. DirectCast relies on
                            ' the typed table creating its rows as clsRalbetoDrCompanyContact.
                            GetDataRow = DirectCast(dtTemp.Rows(0), clsRalbetoDrCompanyContact)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Thread aborts pass through without the ApplicationException wrapper.
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a Data Row based on the conditions provided
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the Database</param>
    ''' <param name="stTransaction">SqlTransaction used to run the query</param>
    ''' <param name="aspParams">Parameters that are used to select the record</param>
    ''' <returns>The data row for the record found</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompanyContact
        ' This combines the LIKE filtering of GetDataSetLike with the single-row, transactional
        ' read of GetDataRow.
        Dim strSQL As String
        Dim lstWhere As List(Of String)
        Dim spParam As SqlParameter

        GetDataRowLike = Nothing
        Try
            lstWhere = New List(Of String)

            strSQL = "SELECT " & _
                        "[CompanyContactID], " & _
                        "[CompanyID], " & _
                        "[CompanyContactFirstName], " & _
                        "[CompanyContactLastName], " & _
                        "[CompanyContactNo], " & _
                        "[CompanyFaxNo], " & _
                        "[CompanyEmail], " & _
                        "[CompanyContactInactive], " & _
                        "[CompanyContactSunday], " & _
                        "[CompanyContactMonday], " & _
                        "[CompanyContactTuesday], " & _
                        "[CompanyContactThursday], " & _
                        "[CompanyContactFriday], " & _
                        "[CompanyContactSaturday], " & _
                        "[CompanyContactCompleted], " & _
                        "[CompanyContactWednesday], " & _
                        "[CompanyContactAnotherCallDateTime], " & _
                        "[CompanyContactCallTime], " & _
                        "[CompanyContactMobile] " & _
                        "FROM [CompanyContact]"

            ' The '@' check runs before any SQL is sent, so a bad name fails without touching the
            ' transaction.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @CompanyContactLastName = "B%" becomes [CompanyContactLastName]
                ' LIKE @CompanyContactLastName, while a numeric @CompanyID keeps '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The command joins the caller's transaction exactly as in GetDataRow.
            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 15
                scmdTemp.Parameters.AddRange(aspParams)
                Using sdaTemp As New SqlDataAdapter(scmdTemp)
                    Using dtTemp As New clsRalbetoDtCompanyContact
                        sdaTemp.Fill(dtTemp)
                        If dtTemp.Rows.Count() > 0 Then
                            ' Only the first returned row is kept. Patterns can match many rows,
                            ' the rest are dropped, and no ORDER BY decides which row wins.
                            GetDataRowLike = DirectCast(dtTemp.Rows(0), clsRalbetoDrCompanyContact)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Errors are wrapped with the table name and the original exception, as in the other
            ' row readers.
            Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: " & _
                                           "Error retrieving data from table ""CompanyContact"": " & _
                                           exError.Message, exError)
        End Try
    End Function
End Class
