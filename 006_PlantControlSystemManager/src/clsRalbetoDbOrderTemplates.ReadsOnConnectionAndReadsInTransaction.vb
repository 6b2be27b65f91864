Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates

#Region " Constructors "

#End Region

#Region " Public Methods "

#Region " Get By SQL LIKE "

    ''' <summary>
    ''' Retrieve a populated dataset from the database matching the supplied values using LIKE in a UNSORTED list
    ''' </summary>
    ''' <param name="scConnection">Conneciton to use in the query</param>
    ''' <param name="aspParams">Columns you wish to filter by, with their respective parameter values</param>
    ''' <returns>clsRalbetoDsOrderTemplates structure of all matching records</returns>
    ''' <remarks>If you want to filter by a string column then you MUST use LIKE '%[blah]%' or it's just a waste of time, and server processing.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates

        Try

            ' Collects one condition per parameter. The conditions are joined with AND once
            ' the loop ends.
            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Generate a query like this:  SELECT [columnname] FROM [table] WHERE [columnname] = @param

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls
                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then  'use 'like"
                    ' A value takes the LIKE branch only when its runtime Value is a String,
                    ' so any wildcards must already be in the value. Without % or _ the match
                    ' works like equality. A DBNull or Nothing value is not a String and falls
                    ' to the = branch below.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' The column name is the parameter name with every leading and trailing
                    ' '@' removed, so "@CompanyID" becomes [CompanyID] = @CompanyID. A name
                    ' that is not a column of OrderTemplates fails at the server and is
                    ' wrapped below.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' With no parameters there is no WHERE and the whole table is read. Two
            ' parameters, @CompanyID = 5 and @OrderTemplateDescription = "%pump%", give WHERE
            ' [CompanyID] = @CompanyID AND [OrderTemplateDescription] LIKE
            ' @OrderTemplateDescription. The caller's SqlParameter objects are attached to
            ' this command as they are. A parameter can sit in only one parameter collection,
            ' so pass new instances on each call. This command gets no transaction, so it
            ' cannot run on a connection with a pending local transaction.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                ' The timeout is in seconds. A query running longer than 15 s raises a
                ' SqlException that is wrapped below.
                scCommand.CommandTimeout = 15

                'Add params

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDsOrderTemplates
                    ' Filling under the name "OrderTemplates" puts the rows into the typed
                    ' table of that name rather than into a new table called "Table". Fill
                    ' opens a closed connection and closes it again, and leaves an open one
                    ' open.
                    sdaAdapter.Fill(sdsDataSet, "OrderTemplates")
                    Return sdsDataSet
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort never reaches the wrapping catch below.
            Throw

        Catch exp As Exception
            ' Every other failure becomes an ApplicationException with the original as inner
            ' exception. This covers the '@' check above, an unknown column and a timeout.
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a populated dataset from the database matching the supplied values using LIKE in a user sorted list
    ''' </summary>
    ''' <param name="strOrderBy">An SQL "ORDER BY" statement by which the returned records should be sorted</param>
    ''' <param name="scConnection">Conneciton to use in the query</param>
    ''' <param name="aspParams">Columns you wish to filter by, with their respective parameter values</param>
    ''' <returns>clsRalbetoDsOrderTemplates structure of all matching records</returns>
    ''' <remarks>If you want to filter by a string column then you MUST use LIKE '%[blah]%' or it's just a waste of time, and server processing.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates

        Try

            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Generate a query like this:  SELECT [columnname] FROM [table] WHERE [columnname] = @param

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls
                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then  'use 'like"
                    ' As in GetDataSetLike, only String values use LIKE and must carry their
                    ' own wildcards. Any other value, including DBNull, uses =.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            'Add order by clause
            strSqlStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' strOrderBy is appended unchanged after the WHERE clause and must be a valid sort
            ' list such as "[OrderTemplateDescription] DESC".
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15

                'Add params

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDsOrderTemplates
                    ' Rows go into the typed "OrderTemplates" table in the order the server
                    ' returns them.
                    sdaAdapter.Fill(sdsDataSet, "OrderTemplates")
                    Return sdsDataSet
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get DataSet By Primary Key "

    ''' <summary>
    ''' Retrieve a populated dataset from the database matching the supplied values in an UNSORTED list
    ''' <PARAM>
    ''' <para name="scConnection">Connection to use in the query</para>
    '''<para name="intOrderTemplateID">Key used to retrieve the dataset</para>
    '''</PARAM>
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplates structure of all matching records</returns>
    ''' <remarks>Columns not present in the database will not be set in the returned structure, 
    ''' and therefore may cause errors when Saved back to the database if a sanity check does not look for them.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer) As clsRalbetoDsOrderTemplates
        Try
            'Return dataset
            'SELECT [columnname] FROM [table] WHERE [columnname] = @param

            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15

                ' AddWithValue with an Integer sends the key as an int. A key with no row
                ' gives an empty typed table, not an error.
                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim sdsDataSet As New clsRalbetoDsOrderTemplates
                    sdaAdapter.Fill(sdsDataSet, "OrderTemplates")
                    Return sdsDataSet
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve a populated dataset from the database matching the supplied values in a SORTED list
    ''' <PARAM>
    ''' <para name="strOrderBy">An SQL "ORDER BY" statement by which the returned records should be sorted</para>
    ''' <para name="scConnection">Connection to use in the query</para>
    '''<para name="intOrderTemplateID">Key used to retrieve the dataset</para>
    '''</PARAM>
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplates structure of all matching records</returns>
    ''' <remarks>Columns not present in the database will not be set in the returned structure, 
    ''' and therefore may cause errors when Saved back to the database if a sanity check does not look for them.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer) As clsRalbetoDsOrderTemplates
        Try
            'Return dataset
            'SELECT [columnname] FROM [table] WHERE [columnname] = @param

            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim sdsDataSet As New clsRalbetoDsOrderTemplates
                    sdaAdapter.Fill(sdsDataSet, "OrderTemplates")
                    Return sdsDataSet
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataSet: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get Record By Primary Key "

    ''' <summary>
    ''' Retrieve a populated dataset from the database matching the supplied values in an UNSORTED list
    ''' <PARAM>
    ''' <para name="scConnection">Connection to use in the query</para>
    '''<para name="intOrderTemplateID">Key used to retrieve the dataset</para>
    '''</PARAM>
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplates structure of all matching records</returns>
    ''' <remarks>Columns not present in the database will not be set in the returned structure, 
    ''' and therefore may cause errors when Saved back to the database if a sanity check does not look for them.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer) As clsRalbetoDsOrderTemplates
        Try
            'Return dataset
            'SELECT [columnname] FROM [table] WHERE [columnname] = @param

            'Uses DataSet
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"

            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15

                ' A key with no row returns an empty data set, not Nothing. Callers check the
                ' row count of the OrderTemplates table.
                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim sdsDataSet As New clsRalbetoDsOrderTemplates
                    sdaAdapter.Fill(sdsDataSet, "OrderTemplates")
                    Return sdsDataSet
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region " Get By Params "

    ''' <summary>
    ''' Retrieve a populated dataset from the database matching the supplied values in an UNSORTED list
    ''' <PARAM>
    ''' <para name="scConnection">Connectionto use in the query</para>
    '''<para name="aspParams">Columns you wish to filter by, with their respective parameter values</para>
    '''</PARAM>
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplates structure of all matching records</returns>
    ''' <remarks>If you want to filter by a string column then you MUST use LIKE '%[blah]%' or it's just a waste of time, and server processing.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates
        Try
            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Generate a query like this:  SELECT [columnname] FROM [table] WHERE [columnname] = @param

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls
                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Unlike the Like variants, every value here is compared with =, strings
                ' included. A value holding % matches only that literal text.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15

                'Add params
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDsOrderTemplates
                    sdaAdapter.Fill(sdsDataSet, "OrderTemplates")
                    ' No match gives an empty typed table inside the returned data set.
                    Return sdsDataSet
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function


    ''' <summary>
    ''' Retrieve a populated dataset from the database matching the supplied values using LIKE
    ''' <PARAM>
    ''' <para name="scConnection">Connectionto use in the query</para>
    '''<para name="aspParams">Columns you wish to filter by, with their respective parameter values</para>
    '''</PARAM>
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplates structure of all matching records</returns>
    ''' <remarks>If you want to filter by a string column then you MUST use LIKE '%[blah]%' or it's just a waste of time, and server processing.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplates

        Try

            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Generate a query like this:  SELECT [columnname] FROM [table] WHERE [columnname] = @param

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls
                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then  'use 'like"
                    ' Only String values use LIKE, and the caller supplies the wildcards.
                    ' Non-string and DBNull values use = on the column named by the parameter.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlStatement, scConnection)
                scCommand.CommandTimeout = 15

                'Add params
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Rows land in the typed "OrderTemplates" table of a new data set on every
                    ' call.
                    Dim sdsDataSet As New clsRalbetoDsOrderTemplates
                    sdaAdapter.Fill(sdsDataSet, "OrderTemplates")
                    Return sdsDataSet
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetRecord: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function

#End Region


#Region " Get DataRow "

    ''' <summary>
    ''' Retrieve the first datarow (if any) from the table
    ''' </summary>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <returns>first datarow of the table</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates

        Try
            Dim drReturn As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates = Nothing

            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            ' stTransaction enlists the command in the caller's transaction. Nothing works
            ' only when the connection has no pending local transaction.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Get the first dr from a new dt (not ds)
                    Using dt As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                        ' The rows are filled into a standalone typed table with no data set
                        ' around it.
                        sdaAdapter.Fill(dt)
                        ' With several matches and no ORDER BY, the server decides which row
                        ' comes first. Only that row is kept. An empty result returns Nothing.
                        ' The DirectCast relies on the typed table creating its rows as
                        ' clsRalbetoDrOrderTemplates.
                        If dt.Rows.Count > 0 Then drReturn = DirectCast(dt.Rows(0), clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates)
                    End Using
                End Using
            End Using

            Return drReturn

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve the first datarow (if any) where values match params in UNSORTED list
    ''' </summary>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <param name="aspParams">A field you wish to filter by and its respective field value</param>
    ''' <returns>datarow structure matching the supplied params</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates

        Try
            Dim drReturn As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates = Nothing

            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls
                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Each value is compared with = on the column named by the parameter without
                ' its '@'. Parameters are joined with AND, so a row must match all of them.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' A pending local transaction on the connection must be passed in here, or the
            ' command cannot run.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Add params
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Get the first dr from a new dt (not ds)
                    Using dt As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                        sdaAdapter.Fill(dt)
                        ' Without ORDER BY, the first of several matching rows is whichever
                        ' the server returns first. No match returns Nothing.
                        If dt.Rows.Count > 0 Then drReturn = DirectCast(dt.Rows(0), clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates)
                    End Using
                End Using
            End Using

            Return drReturn

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function
    ''' <summary>
    ''' Retrieve the first datarow (if any) where values match params using LIKE
    ''' </summary>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <param name="aspParams">A field you wish to filter by and its respective field value</param>
    ''' <returns>datarow structure matching the supplied params</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates

        Try
            Dim drReturn As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates = Nothing

            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls
                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then  'use 'like"
                    ' String values use LIKE and must carry their own wildcards. Other values
                    ' use =.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Add params
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Get the first dr from a new dt (not ds)
                    Using dt As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                        sdaAdapter.Fill(dt)
                        ' Only the first matching row is returned, and which one comes first
                        ' is up to the server. No match returns Nothing.
                        If dt.Rows.Count > 0 Then drReturn = DirectCast(dt.Rows(0), clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates)
                    End Using
                End Using
            End Using

            Return drReturn

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function
    ''' <summary>
    ''' Retrieve the first datarow (if any) matching the supplied params in a table
    ''' </summary>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <param name="intOrderTemplateID">Key used to retrieve the dataRow</param>
    ''' <returns>datarow structure matching the supplied params</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer) As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates

        Try

            Dim drReturn As clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates = Nothing


            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] WHERE [OrderTemplateID] = @OrderTemplateID"


            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The key is sent as an int parameter.
                scCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)


                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dt As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                        sdaAdapter.Fill(dt)
                        ' Returns Nothing when no row has the key.
                        If dt.Rows.Count > 0 Then drReturn = DirectCast(dt.Rows(0), clsRalbetoDbOrderTemplates.clsRalbetoDrOrderTemplates)
                    End Using
                End Using
            End Using

            Return drReturn

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataRow: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function


#End Region

#Region " Get DataTable "

    ''' <summary>
    ''' Retrieve a populated datatable from the database from a table
    ''' </summary>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <returns>clsRalbetoDtOrderTemplates structure of all matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates

        Try

            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"


            ' This overload needs the transaction when the connection has one pending. Pass
            ' Nothing otherwise.
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim sdtDatatable As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                    ' With no filter, every row of OrderTemplates is loaded into the typed
                    ' table.
                    sdaAdapter.Fill(sdtDatatable)

                    Return sdtDatatable
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function


    ''' <summary>
    ''' Retrieve a populated datatable from the database from a table
    ''' </summary>
    ''' <param name="strOrderBy">Sorting order for the returned dataset</param>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <returns>clsRalbetoDtOrderTemplates structure of all matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates

        Try
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates] ORDER BY " & OrderByTerm(strOrderBy)


            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Dim sdtDatatable As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                    sdaAdapter.Fill(sdtDatatable)
                    Return sdtDatatable

                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try


    End Function

    ''' <summary>
    ''' Retrieve a populated datatable from the database matching the supplied values
    ''' </summary>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <param name="aspParams">Columns you wish to filter by, with their respective parameter values</param>
    ''' <returns>clsRalbetoDtOrderTemplates structure of all matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
        Try
            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Generate a query like this:  SELECT [columnname] FROM [table] WHERE [columnname] = @param

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls

                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' All values, strings included, are compared with =. No parameters means no
                ' WHERE and every row is returned.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Add params
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdtDatatable As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                    sdaAdapter.Fill(sdtDatatable)
                    Return sdtDatatable
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve a populated datatable from the database matching the supplied values in a sorted list
    ''' </summary>
    ''' <param name="strOrderBy">Sorting order for the returned dataset</param>
    ''' <param name="scConnection">Connection to work within</param>
    ''' <param name="stTransaction">Transaction to work within, can be Nothing</param>
    ''' <param name="aspParams">Columns you wish to filter by, with their respective parameter values</param>
    ''' <returns>clsRalbetoDtOrderTemplates structure of all matching records</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates


        Try

            Dim lstWhere As New List(Of String)

            'The initial statement
            Dim strSqlStatement As String = "SELECT [OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID] FROM [OrderTemplates]"

            'Generate a query like this:  SELECT [columnname] FROM [table] WHERE [columnname] = @param

            'If we want, add any parameters
            For Each spParam As SqlParameter In aspParams 'have to consider nulls
                'Standardize
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' All values are compared with =. The ORDER BY is added after the WHERE, so an
                ' empty parameter list still sorts the whole table.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            'Add where clause if we used any parameters
            If lstWhere.Count > 0 Then strSqlStatement &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            'Add order by clause
            strSqlStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                'Add params
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdtDatatable As New clsRalbetoDbOrderTemplates.clsRalbetoDtOrderTemplates
                    sdaAdapter.Fill(sdtDatatable)
                    Return sdtDatatable
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplates.GetDataTable: Error retrieving data from table ""OrderTemplates"": " & exp.Message, exp)
        End Try

    End Function


#End Region

#End Region

End Class
