Partial Friend NotInheritable Class clsRalbetoDbCompanyType

#Region "Public Methods"

    ''' <summary>
    ''' Retrieve data from the DataBase into the CompanyType DataSet
    ''' </summary>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
           ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsCompanyType
        Try
            ' Only column names, each with an optional ASC or DESC, pass. "[CompanyTypeDesc]
            ' DESC, [CompanyTypeID]" is accepted; any text with a quote, semicolon, dash or
            ' parenthesis is rejected here.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            ' ORDER BY cannot take a parameter, so the sort text is appended as raw SQL. The
            ' pattern check above is its only filter, so it has to run before this line.
            Dim strSQL As String = "SELECT [CompanyTypeID], " & _
                "[CompanyTypeDesc], " & _
                "[CompanyTypeInactive] " & _
                "FROM [CompanyType] ORDER BY " & OrderByTerm(strOrderBy)
            ' If the connection has a pending local transaction, SqlClient requires that same
            ' transaction on the command. Nothing is valid only when no transaction is open.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of 30. A timeout surfaces as the
                ' wrapped ApplicationException below.
                scmCommand.CommandTimeout = 15
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    ' A new typed set is created on every call, so two results never share rows.
                    GetDataSetSort = New clsRalbetoDsCompanyType
                    ' Fill opens the caller's connection if it is closed and closes it again
                    ' afterwards; an already open connection stays open. Rows go into the typed
                    ' "CompanyType" table so its column types apply. No match gives an empty
                    ' table, not Nothing.
                    dacData.Fill(GetDataSetSort, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not turned into an ApplicationException by
            ' the handler below.
            Throw
        Catch eExcept As Exception
            ' The original exception is kept as InnerException; only the message gains a prefix.
            Throw New ApplicationException( _
                            "clsRalbetoDbCompanyType.GetDataSet: " & _
                            "Error retrieving data from table ""CompanyType"": " & _
                            eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve data from the DataBase into the CompanyType DataSet
    ''' with the specified field values
    ''' (using foreign key parameters)
    ''' </summary>
    ''' <param name="aspParams">List of SqlParameters with
    ''' criteria values for the query</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Each parameter name doubles as the column to filter. "@CompanyTypeDesc" filters
        ' [CompanyTypeDesc], and several parameters combine with AND. With no parameters, no WHERE
        ' clause is added and every row is returned.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                ' The name is both the SQL placeholder and, without its '@', the column name. A
                ' name without '@' could not serve as the placeholder.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name. "@CompanyTypeInactive" gives
                    ' "[CompanyTypeInactive] = @CompanyTypeInactive", so the name must match a
                    ' column of CompanyType.
                    lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                        "] = " & sparParameter.ParameterName)
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                ' With two parameters this appends " WHERE [CompanyTypeDesc] = @CompanyTypeDesc
                ' AND [CompanyTypeInactive] = @CompanyTypeInactive".
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' The caller's SqlParameter objects are attached to this command as they are. A
            ' SqlParameter already held by another command's collection makes AddRange throw, so
            ' callers pass new parameter objects on each call.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 15 second limit as every query in this class.
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsCompanyType
                    dacData.Fill(GetDataSet, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                                "clsRalbetoDbCompanyType.GetDataSet: " & _
                                "Error retrieving data from table ""CompanyType"": " & _
                                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve data from the DataBase into the CompanyType DataSet
    ''' with the specified field values
    ''' (using foreign key parameters) and sort
    ''' </summary>
    ''' <param name="strOrderBy">This is the field to sort by</param>
    ''' <param name="aspParams">List of SqlParameters with
    ''' criteria values for the query</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' Same filtering as GetDataSet with parameters, with the result sorted by strOrderBy.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                        "] = " & sparParameter.ParameterName)
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Add ORDERBY
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after all criteria.
            ' strOrderBy was checked against the pattern just above.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Parameters added below must be new objects; one already owned by another command's
            ' collection makes AddRange throw.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsRalbetoDsCompanyType
                    dacData.Fill(GetDataSetSort, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                                "clsRalbetoDbCompanyType.GetDataSet: " & _
                                "Error retrieving data from table ""CompanyType"": " & _
                                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve data from the DataBase into the CompanyType DataSet
    ''' with the specified field values
    ''' using LIKE syntax where strings are involved (using foreign key parameters)
    ''' </summary>
    ''' <param name="aspParams">List of SqlParameters with
    ''' criteria values for the query</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
           ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' String values use LIKE with the caller's wildcards as given; none are added here. "Ind%"
        ' matches descriptions starting with "Ind", while "Ind" alone must match the whole value.
        ' All other values use =.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                ' The '@' is required because the name serves as the placeholder and, trimmed, as
                ' the column name.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    ' Use LIKE if string field, otherwise =
                    If TypeOf sparParameter.Value Is String Then
                        ' The choice follows the runtime type of Value, not SqlDbType. A string
                        ' value on a parameter declared numeric still gets LIKE.
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] LIKE " & sparParameter.ParameterName)
                    Else
                        ' Values that are not String, including Nothing and DBNull, fall to this
                        ' branch.
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] = " & sparParameter.ParameterName)
                    End If
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                ' Example: " WHERE [CompanyTypeDesc] LIKE @CompanyTypeDesc AND
                ' [CompanyTypeInactive] = @CompanyTypeInactive" for one string and one boolean
                ' value.
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLike = New clsRalbetoDsCompanyType
                    dacData.Fill(GetDataSetLike, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                            "clsRalbetoDbCompanyType.GetDataSet: " & _
                            "Error retrieving data from table ""CompanyType"": " & _
                            eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve data from the DataBase into the CompanyType DataSet
    ''' with the specified field values
    ''' using LIKE syntax where strings are involved (using foreign key parameters)
    ''' and sort
    ''' </summary>
    ''' <param name="strOrderBy">This is the field to sort by</param>
    ''' <param name="aspParams">List of SqlParameters with
    ''' criteria values for the query</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
           ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' LIKE filtering as in GetDataSetLike, with the result sorted by strOrderBy.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    ' Use LIKE if string field, otherwise =
                    If TypeOf sparParameter.Value Is String Then
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] LIKE " & sparParameter.ParameterName)
                    Else
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] = " & sparParameter.ParameterName)
                    End If
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Add ORDERBY
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            ' Appended after the WHERE clause, as SQL requires, and only once strOrderBy has
            ' passed the check above.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                ' Add parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsRalbetoDsCompanyType
                    dacData.Fill(GetDataSetLikeSort, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                            "clsRalbetoDbCompanyType.GetDataSet: " & _
                            "Error retrieving data from table ""CompanyType"": " & _
                            eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve data from the DataBase into the CompanyType DataSet
    ''' with the specified primary keys
    ''' </summary>
    ''' <param name="shtCompanyTypeID">Value for "CompanyTypeID"</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
           ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtCompanyTypeID As Int16) As clsRalbetoDsCompanyType
        ' Returns at most one row when CompanyTypeID is the key, as the summary states. An unknown
        ' ID gives an empty table.
        Try
            Dim strSQL As String
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType] " & _
                    "WHERE [CompanyTypeID] = @CompanyTypeID"
            ' The key travels as a parameter. AddWithValue below infers SmallInt from the Int16
            ' argument.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                '    Parameters
                scmCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsCompanyType
                    dacData.Fill(GetDataSet, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                              "clsRalbetoDbCompanyType.GetDataSet: " & _
                              "Error retrieving data from table ""CompanyType"": " & _
                              eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve data from the DataBase into the CompanyType DataSet
    ''' with the specified primary keys
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use for database access</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing)</param>
    ''' <param name="shtCompanyTypeID">Value for "CompanyTypeID"</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
           ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtCompanyTypeID As Int16) As clsRalbetoDsCompanyType
        ' Same query and result as GetDataSet by key; only the error message prefix differs.
        Try
            Dim strSQL As String
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType] " & _
                    "WHERE [CompanyTypeID] = @CompanyTypeID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                '    Parameters
                scmCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsRalbetoDsCompanyType
                    dacData.Fill(GetRecord, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                                "clsRalbetoDbCompanyType.GetRecord: " & _
                                "Error retrieving data from table ""CompanyType"": " & _
                                eExcept.Message, eExcept)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve one record in the database based on the specified field values
    ''' (using foreign key parameters)
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use for database access</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing)</param>
    ''' <param name="aspParams">List of SqlParameters with
    ''' criteria values for the query</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
          ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' No row limit is applied; every row matching all criteria is returned, combined with AND
        ' and compared with =.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                ' Parameter names must start with '@'; the rest of the name is used as the column
                ' name.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                        "] = " & sparParameter.ParameterName)
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Parameters attached below are owned by this command's collection from then on.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                '    Parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsRalbetoDsCompanyType
                    dacData.Fill(GetRecord, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                            "clsRalbetoDbCompanyType.GetRecord: " & _
                            "Error retrieving data from table ""CompanyType"": " & _
                            eExcept.Message, eExcept)
        End Try
    End Function


    ''' <summary>
    ''' Retrieve one record in the database based on the specified field values
    ''' using LIKE syntax where strings are Involved (using foreign key parameters)
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to use for database access</param>
    ''' <param name="stTransaction">SqlTransaction object to use (may be Nothing)</param>
    ''' <param name="aspParams">List of SqlParameters with
    ''' criteria values for the query</param>
    ''' <returns>clsRalbetoDsCompanyType containing the selected database data
    ''' in the table "CompanyType"</returns>
    ''' <remarks>
    ''' Within the returned DataSet, only this table will be set/filled.
    ''' Underlying tables may be filled if the return value is used to update the
    ''' database (see clsRalbetoDbCompanyType.Update)
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
               ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCompanyType
        ' No row limit is applied. String values are compared with LIKE using only the wildcards
        ' the caller supplies; other values use =.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    ' Use LIKE if string field, otherwise =
                    If TypeOf sparParameter.Value Is String Then
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] LIKE " & sparParameter.ParameterName)
                    Else
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] = " & sparParameter.ParameterName)
                    End If
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                '    Parameters
                scmCommand.Parameters.AddRange(aspParams)
                Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsRalbetoDsCompanyType
                    dacData.Fill(GetRecordLike, "CompanyType")
                End Using
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                            "clsRalbetoDbCompanyType.GetRecord: " & _
                            "Error retrieving data from table ""CompanyType"": " & _
                            eExcept.Message, eExcept)
        End Try
    End Function

#End Region

#Region "Internal Methods"

    ''' <summary>
    ''' Fill the specified DataSet with rows based
    ''' on a query using optional parameters
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <remarks>
    ''' Only the table "CompanyType" will be filled, but this DataSet instance
    ''' is used because the data types are specific to this type of DataSet
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from Connection.RalbetoConnectionString, so it runs outside any
        ' caller transaction. Rows are added to what the table already holds. If that table has a
        ' primary key, a row with a matching key is overwritten instead of duplicated.
        Try
            ' Standard SELECT statement
            Dim strSQL As String = "SELECT [CompanyTypeID], " & _
                "[CompanyTypeDesc], " & _
                "[CompanyTypeInactive] " & _
                "FROM [CompanyType]"

            ' Disposal at End Using closes the connection even when Fill throws.
            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Opened here so Fill uses the connection as is rather than opening and closing it
                ' itself.
                cnDB.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, cnDB)
                    scmCommand.CommandTimeout = 15
                    Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Per the remarks, dsDataSet is expected to be a clsRalbetoDsCompanyType. A
                        ' plain DataSet without a "CompanyType" table gets one built from the
                        ' result schema.
                        dacData.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                               "clsRalbetoDbCompanyType.Fill: " & _
                               "Error retrieving data from table ""CompanyType"": " & _
                               eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fills all rows of CompanyType into dsDataSet sorted by strOrderBy, on its own connection.
    ''' Rows merge into the existing table as in Fill.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String)
        Try
            ' Same sort pattern as the other sort methods; it must run before strOrderBy reaches
            ' the SQL text.
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            ' Standard SELECT statement
            Dim strSQL As String = "SELECT [CompanyTypeID], " & _
                "[CompanyTypeDesc], " & _
                "[CompanyTypeInactive] " & _
                "FROM [CompanyType] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDB.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, cnDB)
                    scmCommand.CommandTimeout = 15
                    Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                        dacData.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                               "clsRalbetoDbCompanyType.Fill: " & _
                               "Error retrieving data from table ""CompanyType"": " & _
                               eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the specified DataSet with rows based
    ''' on a query using optional parameters
    ''' (using foreign key parameters)
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="aspParams">List of parameters for query</param>
    ''' <remarks>
    ''' Only the table "CompanyType" will be filled, but this DataSet instance
    ''' is used because the data types are specific to this type of DataSet
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Equality filter built from the parameter names as in GetDataSet. It uses its own
        ' connection, so it is not part of any caller transaction. With no parameters, every row
        ' is loaded.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    ' "@CompanyTypeDesc" becomes "[CompanyTypeDesc] = @CompanyTypeDesc"; the name
                    ' must match a column.
                    lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                        "] = " & sparParameter.ParameterName)
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' A new connection on each call; the parameters below become owned by this command's
            ' collection.
            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDB.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, cnDB)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                        dacData.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                                "clsRalbetoDbCompanyType.Fill: " & _
                                "Error retrieving data from table ""CompanyType"": " & _
                                eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the specified DataSet with rows based
    ''' on a query using optional parameters
    ''' (using foreign key parameters) and sorting
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <param name="aspParams">List of parameters for query</param>
    ''' <remarks>
    ''' Only the table "CompanyType" will be filled, but this DataSet instance
    ''' is used because the data types are specific to this type of DataSet
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Equality filter as in Fill with parameters, followed by the checked sort expression.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                        "] = " & sparParameter.ParameterName)
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Add sorting
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            ' Must follow the WHERE clause; strOrderBy has already passed the pattern check.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDB.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, cnDB)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                        dacData.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                                "clsRalbetoDbCompanyType.Fill: " & _
                                "Error retrieving data from table ""CompanyType"": " & _
                                eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the specified DataSet with rows based
    ''' on a query using optional parameters
    ''' Using LIKE syntax where strings are involved (using foreign key parameters)
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="aspParams">List of parameters for query</param>
    ''' <remarks>
    ''' Only the table "CompanyType" will be filled, but this DataSet instance
    ''' is used because the data types are specific to this type of DataSet
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' String values use LIKE with caller-supplied wildcards and other values use =, as in
        ' GetDataSetLike. Rows merge into dsDataSet's existing table.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    ' Use LIKE if string field, otherwise =
                    If TypeOf sparParameter.Value Is String Then
                        ' Chosen by the runtime type of Value, so a string value always produces
                        ' LIKE whatever its SqlDbType.
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] LIKE " & sparParameter.ParameterName)
                    Else
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] = " & sparParameter.ParameterName)
                    End If
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDB.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, cnDB)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                        dacData.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                                   "clsRalbetoDbCompanyType.Fill: " & _
                                   "Error retrieving data from table ""CompanyType"": " & _
                                   eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the specified DataSet with rows based
    ''' on a query using optional parameters
    ''' Using LIKE syntax where strings are involved (using foreign key parameters)
    ''' and sorting
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <param name="aspParams">List of parameters for query</param>
    ''' <remarks>
    ''' Only the table "CompanyType" will be filled, but this DataSet instance
    ''' is used because the data types are specific to this type of DataSet
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' LIKE filtering as in FillLike, then sorted by the checked expression.
        Try
            Dim strSQL As String, sparParameter As SqlClient.SqlParameter
            Dim lstCriteria As New List(Of String)

            ' Standard SELECT statement
            strSQL = "SELECT [CompanyTypeID], " & _
                    "[CompanyTypeDesc], " & _
                    "[CompanyTypeInactive] " & _
                    "FROM [CompanyType]"

            ' Add specified WHERE conditions
            For Each sparParameter In aspParams
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                Else
                    ' Use LIKE if string field, otherwise =
                    If TypeOf sparParameter.Value Is String Then
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] LIKE " & sparParameter.ParameterName)
                    Else
                        lstCriteria.Add("[" & sparParameter.ParameterName.Trim(New Char() {CType("@", Char)}) &
                            "] = " & sparParameter.ParameterName)
                    End If
                End If
            Next

            ' Add WHERE criteria if any
            If lstCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
            End If

            ' Add sorting
            If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
            ' Appended after the criteria, as SQL requires, and only once the sort text has passed
            ' the check.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDB.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, cnDB)
                    scmCommand.CommandTimeout = 15

                    ' Add parameters
                    scmCommand.Parameters.AddRange(aspParams)
                    Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                        dacData.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                                   "clsRalbetoDbCompanyType.Fill: " & _
                                   "Error retrieving data from table ""CompanyType"": " & _
                                   eExcept.Message, eExcept)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the specified DataSet with rows with the specified primary keys
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="shtCompanyTypeID">Value for "CompanyTypeID"</param>
    ''' <remarks>
    ''' Only the table "CompanyType" will be filled, but this DataSet instance
    ''' is used because the data types are specific to this type of DataSet
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal shtCompanyTypeID As Int16)
        ' Loads the row with this key into dsDataSet on its own connection. An unknown ID adds
        ' nothing. A row already present with the same key is refreshed when the table has a
        ' primary key.
        Try
            ' Standard SELECT statement
            Dim strSQL As String = "SELECT [CompanyTypeID], " & _
                "[CompanyTypeDesc], " & _
                "[CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "WHERE [CompanyTypeID] = @CompanyTypeID"

            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDB.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, cnDB)
                    ' AddWithValue below sends the Int16 key as SmallInt.
                    scmCommand.CommandTimeout = 15

                    '    Parameters
                    scmCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                    Using dacData As New SqlClient.SqlDataAdapter(scmCommand)
                        dacData.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch eExcept As Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException( _
                               "clsRalbetoDbCompanyType.Fill: " & _
                               "Error retrieving data from table ""CompanyType"": " & _
                               eExcept.Message, eExcept)
        End Try
    End Sub

#End Region

End Class
