Partial Friend NotInheritable Class clsRalbetoDbCompanyType

#Region "Methods (40) "

#Region " Public Methods (40) "

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataSet
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <returns>CompanyType DataSet</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal shtCompanyTypeID As Short) As clsRalbetoDsCompanyType
        ' Reads the CompanyType rows with the given ID into a new typed data set, outside any
        ' transaction. If scConnection has a pending local transaction, SqlCommand refuses to run,
        ' so use an overload that takes stTransaction there.
        Dim strSql As String            '  SQL statement
        Dim dsCompanyType As clsRalbetoDsCompanyType         '  CompanyType DataSet

        Try
            '  Set up the SQL SELECT statement with parameter placeholders
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID"


            '  Set up the Command, DataAdapter and DataSet objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                ' A query running past 15 seconds raises a SqlException, which is wrapped below
                ' like any other failure.
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' A Short is sent as a smallint parameter, so the ID is limited to -32768 through
                ' 32767.
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    ' A new data set is built on each call because Fill adds rows to whatever the
                    ' target already holds.
                    dsCompanyType = New clsRalbetoDsCompanyType()
                    ' The name "CompanyType" sends the rows to the data set table of that name,
                    ' which Fill creates if absent. No match gives an empty table, not Nothing.
                    ' Fill opens a closed connection and closes it again, and leaves an open one
                    ' open.
                    daCompanyType.Fill(dsCompanyType, "CompanyType")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            ' Every failure other than a thread abort is wrapped here with the method name, the
            ' table name and the inner exception. A thread abort is caught first, above, so it
            ' passes up unwrapped.
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetRecord: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results (a DataSet object)
        Return dsCompanyType

    End Function   '  GetRecord

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataSet.  
    '''  Uses pairs of passed-in parameters
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>CompanyType DataSet</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Reads the rows matching every passed parameter by equality into a new data set, outside
        ' any transaction, with the same pending-transaction limit as the ID overload.
        Dim strSql As String            '  SQL SELECT statement
        Dim dsCompanyType As clsRalbetoDsCompanyType         '  CompanyType DataSet
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array
        ' Each entry is one "[column] = @name" condition.
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                ' The name doubles as the SQL placeholder, so it must carry the leading '@'. A
                ' Nothing entry in the array fails here with a NullReferenceException, which is
                ' wrapped below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with the '@' trimmed. For example,
                ' "@CompanyTypeDesc" gives "[CompanyTypeDesc] = @CompanyTypeDesc". A name that is
                ' not a CompanyType column is only rejected when Fill runs on the server.
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE, and every row is returned. Several conditions
            ' are joined with AND, so a row must meet all of them.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            '  Set up the Command, DataAdapter and DataSet objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' The caller's SqlParameter objects are attached to this command itself and stay
                ' attached to it. An SqlParameter cannot join a second command's collection, so
                ' each call needs newly built parameter objects.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dsCompanyType = New clsRalbetoDsCompanyType()
                    ' Rows go to the data set table named "CompanyType", as in the ID overload.
                    daCompanyType.Fill(dsCompanyType, "CompanyType")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            ' This also wraps the '@' check failure, since that is raised inside the Try.
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetRecord: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results (a DataSet object)
        Return dsCompanyType

    End Function   '  GetRecord

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataSet.  
    '''  Uses pairs of passed-in parameters - the value is "LIKE" not "="
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>CompanyType DataSet</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Works as the parameter overload of GetRecord does, except that String values are matched
        ' with LIKE.
        Dim strSql As String            '  SQL SELECT statement
        Dim dsCompanyType As clsRalbetoDsCompanyType         '  CompanyType DataSet
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                ' The '@' is needed because the name is both the placeholder and, trimmed, the
                ' column.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only values whose runtime type is String are matched with LIKE, so '%' and '_'
                ' in them act as wildcards. For example, "Sub%" for @CompanyTypeDesc matches every
                ' description starting with "Sub". Numbers, booleans and other types fall through
                ' to "=".
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value lands here too, and "= NULL" matches no row under the
                    ' server's default ANSI_NULLS setting.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters returns the whole table; several are joined with AND.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            '  Set up the Command, DataAdapter and DataSet objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' These parameter objects stay tied to this command and cannot be reused in
                ' another call.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dsCompanyType = New clsRalbetoDsCompanyType()
                    daCompanyType.Fill(dsCompanyType, "CompanyType")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetRecord: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results (a DataSet object)
        Return dsCompanyType

    End Function   '  GetRecordLike

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyTypeDataRow
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <returns>Datarow containing the CompanyType table data</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrCompanyType
        ' Returns the first row of the whole CompanyType table, or Nothing when the table is
        ' empty. stTransaction may be Nothing; if scConnection has a pending transaction, that
        ' transaction must be passed here.
        Dim strSql As String            '  SQL statement

        Dim drCompanyType As clsRalbetoDrCompanyType = Nothing        '  Datarow to return

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtCompanyType = New clsRalbetoDtCompanyType()
                        daCompanyType.Fill(dtCompanyType)
                        ' With zero rows the result stays Nothing, so callers must test for it.
                        ' Any rows after the first are dropped. There is no ORDER BY, so which row
                        ' comes first is up to the server.
                        If dtCompanyType.Rows.Count > 0 Then    '  Return only the first datarow, if there is more than one
                            drCompanyType = dtCompanyType.Rows(0)
                        End If
                    End Using   '  dtCompanyType
                End Using   '  daCompanyType
            End Using   '  cmdSelect

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the datarow - Nothing in, Nothing out
        Return drCompanyType

    End Function   '  GetDataRow

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyTypeDataRow
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>Datarow containing the CompanyType table data</returns>
    ''' <remarks>If more than one record fits the criteria, only the first record will be returned.  
    '''  If an error occurs, an exception is thrown
    '''  The method uses pairs of passed-in parameters</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompanyType
        ' Returns the first row matching every parameter by equality, or Nothing when none match.
        Dim strSql As String            '  SQL SELECT statement
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array

        Dim drCompanyType As clsRalbetoDrCompanyType = Nothing        '  Datarow to return
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                ' A missing '@' stops the call before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The same name-to-column rule applies as in GetRecord.
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Without parameters this reduces to the first row of the whole table.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' The caller's parameter objects become part of this command and cannot be passed
                ' to another call.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtCompanyType = New clsRalbetoDtCompanyType()
                        daCompanyType.Fill(dtCompanyType)
                        ' When several rows match, only the first the server returned is kept,
                        ' because the query has no ORDER BY.
                        If dtCompanyType.Rows.Count > 0 Then    '  Return only the first datarow, if there is more than one
                            drCompanyType = dtCompanyType.Rows(0)
                        End If
                    End Using   '  dtCompanyType
                End Using   '  daCompanyType
            End Using   '  cmdSelect

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the datarow - Nothing in, Nothing out
        Return drCompanyType

    End Function   '  GetDataRow

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyTypeDataRow.
    '''  Uses pairs of passed-in parameters - the value is "LIKE" not "="
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>Datarow containing the CompanyType table data</returns>
    ''' <remarks>If more than one record fits the criteria, only the first record will be returned.  
    '''  If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompanyType
        ' Works as GetDataRow with parameters does, except that String values use LIKE. This makes
        ' several matches likely, and only the first is returned.
        Dim strSql As String            '  SQL SELECT statement
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array

        Dim drCompanyType As clsRalbetoDrCompanyType = Nothing        '  Datarow to return
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value is treated as a pattern. Without wildcards, LIKE compares much as
                ' "=" does.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' As elsewhere, these parameter objects cannot be reused afterwards.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtCompanyType = New clsRalbetoDtCompanyType()
                        daCompanyType.Fill(dtCompanyType)
                        ' Zero matches gives Nothing; with several, the choice of first row is not
                        ' fixed by the query.
                        If dtCompanyType.Rows.Count > 0 Then    '  Return only the first datarow, if there is more than one
                            drCompanyType = dtCompanyType.Rows(0)
                        End If
                    End Using   '  dtCompanyType
                End Using   '  daCompanyType
            End Using   '  cmdSelect

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the datarow - Nothing in, Nothing out
        Return drCompanyType

    End Function   '  GetDataRowLike

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyTypeDataRow
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="shtCompanyTypeID">The value to retrieve records for</param>
    ''' <returns>Datarow containing the CompanyType table data</returns>
    ''' <remarks>If more than one record fits the criteria, only the first record will be returned.  
    '''  If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal shtCompanyTypeID As Short) As clsRalbetoDrCompanyType
        ' Returns the row with the given ID, or Nothing if there is none, inside stTransaction
        ' when one is given.
        Dim strSql As String            '  SQL statement

        Dim drCompanyType As clsRalbetoDrCompanyType = Nothing        '  Datarow to return

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID"

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' The Short maps to a smallint parameter.
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtCompanyType = New clsRalbetoDtCompanyType()
                        daCompanyType.Fill(dtCompanyType)
                        ' More than one row is possible only if IDs repeat in the table; only the
                        ' first is returned.
                        If dtCompanyType.Rows.Count > 0 Then    '  Return only the first datarow, if there is more than one
                            drCompanyType = dtCompanyType.Rows(0)
                        End If
                    End Using   '  dtCompanyType
                End Using   '  daCompanyType
            End Using   '  cmdSelect

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the datarow - Nothing in, Nothing out
        Return drCompanyType

    End Function   '  GetDataRow

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtCompanyType
        ' Returns every CompanyType row in a new typed table, empty rather than Nothing when the
        ' table has no rows.
        Dim strSql As String            '  SQL statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    ' Fill opens a closed connection and closes it afterwards, but a transaction
                    ' needs the connection already open.
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTable

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtCompanyType
        ' The whole table is read, sorted by strOrderBy, which is appended to the SQL as written.
        Dim strSql As String            '  SQL statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] ORDER BY " & OrderByTerm(strOrderBy)

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    ' A failure in the sort text surfaces here as a SqlException and is wrapped
                    ' below.
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTableSort

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown
    '''  The method uses pairs of passed-in parameters</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyType
        ' Returns every row matching all parameters by equality; no parameters returns the whole
        ' table.
        Dim strSql As String            '  SQL SELECT statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The conditions are joined with AND, so adding a parameter can only narrow the
            ' result.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' The parameter objects are tied to this command from here on.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTable

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown
    '''  The method uses pairs of passed-in parameters</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyType
        ' Works as GetDataTable with parameters does, then sorts by strOrderBy.
        Dim strSql As String            '  SQL SELECT statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' ORDER BY must come after any WHERE clause, so it is appended last. strOrderBy goes
            ' in as written, for example "[CompanyTypeDesc] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTable

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable.
    '''  Uses pairs of passed-in parameters - the value is "LIKE" not "="
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown
    '''  The method uses pairs of passed-in parameters</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyType
        ' Works as GetDataTable with parameters does, except that String values use LIKE and other
        ' types use "=".
        Dim strSql As String            '  SQL SELECT statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A DBNull value takes the "=" branch and then matches no row under the default
                ' ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTableLike

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable.
    '''  Uses pairs of passed-in parameters - the value is "LIKE" not "="
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="aspParams">Variable length array of SqlParameter objects containing search criteria</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown
    '''  The method uses pairs of passed-in parameters</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyType
        ' Combines the LIKE matching of GetDataTableLike with the sorting of GetDataTableSort.
        Dim strSql As String            '  SQL SELECT statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable
        Dim spParam As SqlClient.SqlParameter      '  Each parameter in the passed-in array
        Dim lstrWhere As New List(Of String)

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Add the WHERE clause if necessary
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "%a%" for @CompanyTypeDesc with "[CompanyTypeDesc]" as strOrderBy
                ' returns every description containing "a", in description order.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' ORDER BY is added after the WHERE clause, which SQL requires.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                cmdSelect.Parameters.AddRange(aspParams)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTableLikeSort

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="shtCompanyTypeID">The value to retrieve records for</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal shtCompanyTypeID As Short) As clsRalbetoDtCompanyType
        ' Returns the rows with the given ID in a new typed table; an unknown ID gives an empty
        ' table, not Nothing.
        Dim strSql As String            '  SQL statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID"

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                ' The Short is sent as smallint, so out-of-range IDs cannot reach this call.
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTable

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataTable
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause</param>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <param name="shtCompanyTypeID">The value to retrieve records for</param>
    ''' <returns>CompanyType DataTable</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal shtCompanyTypeID As Short) As clsRalbetoDtCompanyType
        ' Sorts only the rows that share the given ID, and strOrderBy is appended as written.
        Dim strSql As String            '  SQL statement
        Dim dtCompanyType As clsRalbetoDtCompanyType         '  CompanyType DataTable

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID ORDER BY " & OrderByTerm(strOrderBy)

            '  Set up the Command, DataAdapter and DataTable objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)

                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dtCompanyType = New clsRalbetoDtCompanyType()
                    daCompanyType.Fill(dtCompanyType)
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results
        Return dtCompanyType

    End Function   '  GetDataTableSort

    ''' <summary>
    ''' Retrieve records from the CompanyType table and return them via a CompanyType DataSet
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to use to connect to the database with</param>
    ''' <param name="stTransaction">The SqlTransaction object to run the retrieval as part of</param>
    ''' <returns>CompanyType DataSet</returns>
    ''' <remarks>If an error occurs, an exception is thrown</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsCompanyType
        ' Returns every CompanyType row in a new typed data set, inside stTransaction when one is
        ' given.
        Dim strSql As String            '  SQL statement
        Dim dsCompanyType As clsRalbetoDsCompanyType         '  CompanyType DataSet

        Try
            '  Set up the SQL SELECT statement
            strSql = "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] FROM [CompanyType]"

            '  Set up the Command, DataAdapter and DataSet objects, then run the SELECT statement
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15   '  Seconds
                Using daCompanyType = New SqlClient.SqlDataAdapter(cmdSelect)
                    dsCompanyType = New clsRalbetoDsCompanyType()
                    ' Rows go to the table named "CompanyType" in the data set; Fill creates it if
                    ' absent.
                    daCompanyType.Fill(dsCompanyType, "CompanyType")
                End Using
            End Using

        Catch thrEx As System.Threading.ThreadAbortException
            '  This should happen - see MSDN
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: " _
                    & "Error retrieving data from table ""CompanyType"": " & Ex.Message, Ex)
        End Try

        '  Return the results (a DataSet object)
        Return dsCompanyType

    End Function   '  GetDataSet

#End Region   '  Public Methods

#End Region   '  Methods

End Class   '  clsRalbetoDbCompanyType
