Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region " GetDataSet Methods "

    ''' <summary>Return a dataset containing rows (and columns) that match the specified criteria.</summary>
    ''' <param name="strOrderBy">The sort order for the records returned.</param>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <returns>The dataset of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPosMarkdowns
        ' strOrderBy is appended to the statement as SQL text, not passed as a parameter. It must
        ' be a valid ORDER BY list of columns from PosMarkdowns, such as "[POSMarkdownName] DESC".
        ' An empty value leaves the rows unsorted; a malformed value makes the whole statement
        ' fail, and that failure comes back as ApplicationException.
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the dataset and fill it
                    GetDataSetSort = New clsDsPosMarkdowns
                    ' If the connection is closed, Fill opens it for the call and closes it again;
                    ' an open connection stays open. An empty table is possible, Nothing is not.
                    sdaAdapter.Fill(GetDataSetSort, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a dataset containing rows (and columns) that match the specified criteria.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The dataset of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        ' ThreadAbortException is passed on unchanged. Every other failure comes back as
        ' ApplicationException carrying the original as InnerException, including the "@" check
        ' below, a bad column name, or a query that runs past the 30 second CommandTimeout. The
        ' caller's SqlParameter objects are attached to this command. ADO.NET rejects a parameter
        ' that already belongs to another command's collection, so build new parameters for each
        ' call.
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name also serves as the column name, so it must be "@" followed
                ' by a column of PosMarkdowns. This check throws inside the Try, so the general
                ' Catch below wraps it. The caller gets an ApplicationException whose message has
                ' this text appended and whose InnerException is this exception.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name. For example, "@POSMarkdownName"
                ' becomes "[POSMarkdownName] = @POSMarkdownName". The value never enters the SQL
                ' text; it travels only in the parameter added to the command.
                strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Clauses are joined with AND, so a row must satisfy every parameter. Two parameters
            ' give "WHERE [POSMarkdownName] = @POSMarkdownName AND [POSMarkdownEnabled] =
            ' @POSMarkdownEnabled". With no parameters, no WHERE is added and every row of the
            ' table is returned.
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the dataset and fill it
                    GetDataSet = New clsDsPosMarkdowns
                    ' If the connection is closed, Fill opens it for the call and closes it
                    ' afterwards; an open connection is left open. When nothing matches, the
                    ' "PosMarkdowns" table is left empty, so a successful call never returns
                    ' Nothing.
                    sdaAdapter.Fill(GetDataSet, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a sorted dataset containing rows (and columns) that match the specified criteria.</summary>
    ''' <param name="strOrderBy">The sort order for the records returned.</param>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The dataset of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                ' The name without its leading "@" is used as the column name, so a missing "@" is
                ' rejected here. The rejection is rewrapped by the Catch below.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends. "@POSMarkdownType" becomes "[POSMarkdownType] =
                ' @POSMarkdownType".
                strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause has to be in place before ORDER BY is appended, because SQL Server
            ' requires that order. strOrderBy is inserted as SQL text, so it must name columns of
            ' PosMarkdowns.
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Add the sort order
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the dataset and fill it
                    GetDataSetSort = New clsDsPosMarkdowns
                    ' A query that matches nothing leaves the "PosMarkdowns" table empty. On
                    ' success the dataset is never Nothing.
                    sdaAdapter.Fill(GetDataSetSort, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a dataset containing rows (and columns) that match the specified criteria. Use the '%' character to wildcard searches.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The dataset of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Whether LIKE or "=" is used depends on the runtime type of Value, not on the
                ' column's type. A String value is compared with LIKE, so "%" and "_" act as
                ' wildcards; "@POSMarkdownName" set to "10%" matches every name starting with
                ' "10". Any other type, such as Integer or Boolean, is compared with "=".
                If TypeOf spParam.Value Is String Then
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' All clauses are combined with AND. No parameters means no WHERE and the whole table
            ' is returned.
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the dataset and fill it
                    GetDataSetLike = New clsDsPosMarkdowns
                    ' LIKE and "=" conditions can be mixed in one call. For example, a String
                    ' pattern on POSMarkdownName and a Boolean on POSMarkdownEnabled give
                    ' "[POSMarkdownName] LIKE @POSMarkdownName AND [POSMarkdownEnabled] =
                    ' @POSMarkdownEnabled".
                    sdaAdapter.Fill(GetDataSetLike, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a sorted dataset containing rows (and columns) that match the specified criteria. Use the '%' character to wildcard searches.</summary>
    ''' <param name="strOrderBy">The sort order for the records returned.</param>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The dataset of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Same rule as in GetDataSetLike: a String value means LIKE with "%" and "_"
                ' wildcards, and any other type means "=".
                If TypeOf spParam.Value Is String Then
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' As in GetDataSetSort, WHERE must precede the ORDER BY appended next. strOrderBy goes
            ' in as SQL text and must be a valid column list.
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Add the sort order
            strSQL += " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the dataset and fill it
                    GetDataSetLikeSort = New clsDsPosMarkdowns
                    ' The rows arrive in the order given by strOrderBy. No match leaves an empty
                    ' table.
                    sdaAdapter.Fill(GetDataSetLikeSort, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

#End Region

#Region " GetRecord Methods "

    ''' <summary>Return a dataset containing rows (and columns) that match the specified criteria. Note: the table used must only have 1 column in it's primary key to use this method.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="intPOSMarkdownID">The value to use to search on the POSMarkdownID column of the PosMarkdowns table.</param>
    ''' <returns>The record that matches the criteria and conditions specified.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns
        ' Failures other than ThreadAbortException are rethrown as ApplicationException with the
        ' original as InnerException.
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the ID is sent
                ' as a typed value and not as text.
                scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    GetDataSet = New clsDsPosMarkdowns
                    ' The dataset holds every row with this ID. An unknown ID gives an empty
                    ' table, not Nothing.
                    sdaAdapter.Fill(GetDataSet, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a sorted dataset containing rows (and columns) that match the specified criteria. Note: the table used must only have 1 column in it's primary key to use this method.</summary>
    ''' <param name="strOrderBy">The sort order for the records returned.</param>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="intPOSMarkdownID">The value to use to search on the POSMarkdownID column of the PosMarkdowns table.</param>
    ''' <returns>The record that matches the criteria and conditions specified.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
     ByVal scConnection As SqlConnection, ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns
        ' strOrderBy is appended after the ID filter as SQL text, so it only orders the rows that
        ' have this ID. An invalid list fails the whole query.
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID ORDER BY " & OrderByTerm(strOrderBy)

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    GetDataSetSort = New clsDsPosMarkdowns
                    ' No row with this ID leaves an empty table in the dataset.
                    sdaAdapter.Fill(GetDataSetSort, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a record containing the specified criteria.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="intPOSMarkdownID">The value to search on for the POSMarkdownID column of the PosMarkdowns table.</param>
    ''' <returns>The record that matches the criteria and conditions specified.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    GetRecord = New clsDsPosMarkdowns
                    ' An unknown ID gives an empty table in the returned dataset, not Nothing, so
                    ' check the row count before reading.
                    sdaAdapter.Fill(GetRecord, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a record containing the specified criteria.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The record that matches the criteria and conditions specified.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        ' Although the method is named GetRecord, the dataset receives every row matching all
        ' parameters, or none at all.
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                ' Rejecting a name without "@" here keeps the name and the column in step, because
                ' the same text serves as both.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same mapping as in GetDataSet: the name without "@" becomes the column, and the
                ' value stays in the parameter.
                strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    GetRecord = New clsDsPosMarkdowns
                    ' A call with no parameters fills the dataset with the whole table.
                    sdaAdapter.Fill(GetRecord, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a dataset containing rows (and columns) that match the specified criteria. Use the '%' character to search like records.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The dataset of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A String value is matched with LIKE and any other value type with "=". The
                ' result can therefore hold many rows even though the method is named
                ' GetRecordLike.
                If TypeOf spParam.Value Is String Then
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND. An empty parameter list returns every row.
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the dataset and fill it
                    GetRecordLike = New clsDsPosMarkdowns
                    ' A wildcard string can bring back many rows. The dataset keeps all of them.
                    sdaAdapter.Fill(GetRecordLike, "PosMarkdowns")

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

#End Region

#Region " GetDataRow Methods "

    ''' <summary>Return a record containing the specified criteria.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <returns>The record that matches the criteria and conditions specified.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPosMarkdowns.clsDrPosMarkdowns
        ' Nothing is set first so that a query returning no rows yields Nothing rather than an
        ' error. Callers must test for it before using the row.
        GetDataRow = Nothing
        ' stTransaction must be the transaction pending on scConnection, if there is one.
        ' SqlClient will not run a command on a connection with a pending local transaction unless
        ' the command is enlisted in it. Nothing is accepted when no transaction is open.
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    Using dtTable As New clsDbPosMarkdowns.clsDtPosMarkdowns
                        ' With no ORDER BY, SQL Server returns rows in no defined order. Here
                        ' every row of the table matches, so which one ends up as Rows(0) can
                        ' change from call to call. Only that first row is returned; the others
                        ' are dropped.
                        sdaAdapter.Fill(dtTable)

                        'Return the record found
                        If dtTable.Rows.Count > 0 Then _
                         GetDataRow = DirectCast(dtTable.Rows(0), clsDbPosMarkdowns.clsDrPosMarkdowns)

                    End Using
                End Using
            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a record containing the specified criteria.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The record that matches the criteria and conditions specified.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDbPosMarkdowns.clsDrPosMarkdowns
        GetDataRow = Nothing
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                ' The parameter name must begin with "@", because its remainder becomes the column
                ' name in the WHERE clause.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The name without "@" becomes the bracketed column, and the value stays in the
                ' parameter.
                strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    Using dtTable As New clsDbPosMarkdowns.clsDtPosMarkdowns
                        ' Without ORDER BY, the first of several matching rows is not defined by
                        ' SQL Server. Filter on enough columns to single out one row, or accept
                        ' any match. No match leaves GetDataRow as Nothing.
                        sdaAdapter.Fill(dtTable)

                        'Return the record found
                        If dtTable.Rows.Count > 0 Then _
                         GetDataRow = DirectCast(dtTable.Rows(0), clsDbPosMarkdowns.clsDrPosMarkdowns)

                    End Using
                End Using
            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a dataset containing rows (and columns) that match the specified criteria. Use the '%' character to search like records.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="aspParams">The array of SQL Parameters to filter the records on.</param>
    ''' <returns>The dataset of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDbPosMarkdowns.clsDrPosMarkdowns
        GetDataRowLike = Nothing
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strParamsSQL As New List(Of String)
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Add the search criteria
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values become LIKE patterns and other types become "=" comparisons. Only
                ' the first row of the result is returned.
                If TypeOf spParam.Value Is String Then
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamsSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND. With no parameters, the first row of the whole table
            ' is returned.
            If strParamsSQL.Count > 0 Then strSQL += " WHERE " & Join(strParamsSQL.ToArray, " AND ")

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Add the filter parameters
                scCommand.Parameters.AddRange(aspParams)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    Using dtTable As New clsDbPosMarkdowns.clsDtPosMarkdowns
                        ' A wildcard pattern can match many rows, and with no ORDER BY, which one
                        ' lands in Rows(0) is not defined. No match returns Nothing.
                        sdaAdapter.Fill(dtTable)

                        'Return the record found
                        If dtTable.Rows.Count > 0 Then _
                         GetDataRowLike = DirectCast(dtTable.Rows(0), clsDbPosMarkdowns.clsDrPosMarkdowns)

                    End Using
                End Using
            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

    ''' <summary>Return a record containing the specified criteria.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <param name="intPOSMarkdownID">The value to search on for the POSMarkdownID column of the PosMarkdowns table.</param>
    ''' <returns>The record that matches the criteria and conditions specified.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
     ByVal intPOSMarkdownID As Integer) As clsDbPosMarkdowns.clsDrPosMarkdowns
        GetDataRow = Nothing
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                'Setup the command
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the record and fill it
                    Using dtTable As New clsDbPosMarkdowns.clsDtPosMarkdowns
                        ' Only Rows(0) is returned. An unknown ID leaves GetDataRow as Nothing,
                        ' which callers must check.
                        sdaAdapter.Fill(dtTable)

                        'Return the record found
                        If dtTable.Rows.Count > 0 Then _
                         GetDataRow = DirectCast(dtTable.Rows(0), clsDbPosMarkdowns.clsDrPosMarkdowns)

                    End Using
                End Using
            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataRow: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

#End Region

#Region " GetDataTable Methods "

    ''' <summary>Return a datatable containing rows (and columns) that match the specified criteria.</summary>
    ''' <param name="scConnection">An open SQL connection to use to execute the command.</param>
    ''' <returns>The datatable of records that match the criteria and conditions specified.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPosMarkdowns.clsDtPosMarkdowns
        ' stTransaction must be the transaction pending on scConnection, or Nothing when none is
        ' open. SqlClient refuses to run a command that is not enlisted in a pending transaction.
        Try

            'Create the command used to retrieve a dataset from the database
            Dim strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " & _
              "FROM [PosMarkdowns]"

            'Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                'Setup the command
                scCommand.CommandTimeout = 30

                'Create the dataset and fill it
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    'Create the dataset and fill it
                    GetDataTable = New clsDbPosMarkdowns.clsDtPosMarkdowns
                    ' The new table receives every row in PosMarkdowns. An empty table means the
                    ' database table has no rows, not that the call failed.
                    sdaAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch UseException As Threading.ThreadAbortException
            'An error occured opening the database connection
            Throw

        Catch UseException As Exception
            'An error occured executing the query
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & UseException.Message, UseException)

        End Try
    End Function

#End Region

End Class
