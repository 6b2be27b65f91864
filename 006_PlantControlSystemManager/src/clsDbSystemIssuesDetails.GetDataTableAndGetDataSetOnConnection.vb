Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssuesDetails

#Region "Public Functions"

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataTable
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A typed DataTable containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtSystemIssuesDetails

        ' strOrderBy goes through FormatOrderBy before it reaches the SQL text, so only the three
        ' selected columns, each with an optional ASC or DESC, can be sorted on. A rejected sort
        ' surfaces as the ApplicationException below, with the ArgumentException as its
        ' InnerException.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]" & _
                " ORDER BY " & FormatOrderBy(strOrderBy)

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Thirty seconds. A longer-running query fails with a SqlException, which the
                ' catch below wraps.
                scCommand.CommandTimeout = 30
                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataTable
                    Dim dtTable As New clsDtSystemIssuesDetails
                    ' If the connection is closed, Fill opens it and closes it again, leaving it
                    ' in the state it found it. A query that matches nothing gives an empty table,
                    ' never Nothing.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            ' Rethrown as is so a thread abort is not turned into a data-access error.
            Throw
        Catch exError As Exception
            ' The original exception stays reachable through InnerException; only the message text
            ' is extended.
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataTableSort()

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataTable
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataTable containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

        ' Each parameter name doubles as a column name, so a filter on column X must be passed as
        ' "@X". With no parameters there is no WHERE clause and every row is returned.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            ' Every name is checked before any SQL is built, so one bad name fails the whole call
            ' and nothing is sent to the server.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@fldSystemIssuesID" gives "[fldSystemIssuesID] = @fldSystemIssuesID".
                ' Trim removes '@' from both ends of the name.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so a row must satisfy every supplied filter to be
            ' returned.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' A SqlParameter can belong to only one parameter collection at a time, and
                ' AddRange attaches the caller's objects to this command. Callers therefore pass
                ' fresh parameter objects on each call.
                scCommand.CommandTimeout = 30
                ' add parameters if supplied
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataTable
                    Dim dtTable As New clsDtSystemIssuesDetails
                    sdaAdapter.Fill(dtTable)
                    Return dtTable

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataTable()

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataTable
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataTable containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

        ' Filters the same way as GetDataTable(connection, parameters) and then sorts. Both the
        ' filter names and strOrderBy are checked before anything is sent.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            ' The WHERE clause, if any, must be complete before ORDER BY is appended, because SQL
            ' requires WHERE to come first.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' ORDER BY is appended last so the clause order stays valid whether or not filters
            ' were supplied.
            strSql &= " ORDER BY " & FormatOrderBy(strOrderBy)
            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' add parameters if supplied
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataTable
                    Dim dtTable As New clsDtSystemIssuesDetails
                    sdaAdapter.Fill(dtTable)
                    Return dtTable

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataTableSort()

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataTable
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataTable containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

        ' Like GetDataTable(connection, parameters), except that string values are matched as
        ' patterns.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so the caller supplies any wildcards. For example,
                ' "%valve%" matches comments containing that text, while a string with no % or _
                ' must match the whole value. Dates, numbers and DBNull are not String, so they
                ' fall through to "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' add parameters if supplied
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataTable
                    Dim dtTable As New clsDtSystemIssuesDetails
                    sdaAdapter.Fill(dtTable)
                    Return dtTable

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataTableLike()


    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataTable
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataTable containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

        ' Pattern filtering as in GetDataTableLike, then sorting through FormatOrderBy.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' Only the runtime type of Value picks LIKE over "=", so a string-typed value for
                ' a date or number column is still compared with LIKE.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            strSql &= " ORDER BY " & FormatOrderBy(strOrderBy)
            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' add parameters if supplied
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataTable
                    Dim dtTable As New clsDtSystemIssuesDetails
                    sdaAdapter.Fill(dtTable)
                    Return dtTable

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataTableLikeSort()

    ''' <summary>
    ''' Retrieves a SINGLE row of data from table "SystemIssuesDetails" into a typed DataTable based on unique column(s)
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="lngfldSystemIssuesID">A value for column "fldSystemIssuesID" to base the query on</param>
    ''' <param name="dtfldSystemIssuesDetailsDate">A value for column "fldSystemIssuesDetailsDate" to base the query on</param>
    ''' <returns>A typed DataTable containing the requested row of data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, _
        ByVal dtfldSystemIssuesDetailsDate As Date) As clsDtSystemIssuesDetails

        ' Looks up entries by the pair of issue ID and entry timestamp. The table comes back
        ' empty, not Nothing, when no entry matches.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]" & _
                " WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' Add parameter for each PK column
                scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                ' AddWithValue infers the SQL type from the .NET value: Long maps to bigint and
                ' Date to datetime. The date comparison is exact, including the time of day, so a
                ' Date with no time part finds only entries stored at midnight.
                scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataTable
                    Dim dtTable As New clsDtSystemIssuesDetails
                    sdaAdapter.Fill(dtTable)
                    Return dtTable

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataTable()


    ''' <summary>
    ''' Retrieves a SINGLE row of data from table "SystemIssuesDetails" into a typed DataTable based on unique column(s)
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="lngfldSystemIssuesID">A value for column "fldSystemIssuesID" to base the query on</param>
    ''' <param name="dtfldSystemIssuesDetailsDate">A value for column "fldSystemIssuesDetailsDate" to base the query on</param>
    ''' <returns>A typed DataTable containing the requested row of data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, _
        ByVal dtfldSystemIssuesDetailsDate As Date) As clsDtSystemIssuesDetails

        ' Same key lookup as GetDataTable(connection, ID, date), with the sort checked by
        ' FormatOrderBy.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]" & _
                " WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate" & _
                " ORDER BY " & FormatOrderBy(strOrderBy)

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' Add parameter for each PK column
                scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                ' Both key values are typed parameters, so only strOrderBy is spliced into the
                ' text, and only after FormatOrderBy has rebuilt it from the known column names.
                scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataTable
                    Dim dtTable As New clsDtSystemIssuesDetails
                    sdaAdapter.Fill(dtTable)
                    Return dtTable

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataTableSort()

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataSet
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A typed DataSet containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsSystemIssuesDetails

        ' No filter and no sort, so every row comes back in whatever order the server returns.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Create adapter object
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    ' The table name maps the results onto the typed DataSet's table of that name.
                    ' Under another name, Fill would add a separate untyped table and leave the
                    ' typed one empty.
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSet()


    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataSet
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <returns>A typed DataSet containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsSystemIssuesDetails

        ' Every row, sorted. strOrderBy must name at least one column, because an empty string is
        ' rejected by FormatOrderBy.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]" & _
                " ORDER BY " & FormatOrderBy(strOrderBy)


            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Create adapter object
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    ' The name must match the typed DataSet's table name, or the rows land in a
                    ' new untyped table instead.
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSetSort()

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataSet
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataSet containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails

        ' DataSet counterpart of GetDataTable(connection, parameters). Each parameter name "@X"
        ' becomes the filter "[X] = @X".
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            ' A name without a leading '@' stops the call before any SQL is built.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            ' With no parameters this adds nothing, and the whole table is returned.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' add parameters if supplied
                scCommand.CommandTimeout = 30
                ' The parameter objects stay attached to this command's collection, so the same
                ' objects cannot be passed to another call.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSet()


    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataSet
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataSet containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails

        ' Equality filters as in GetDataSet(connection, parameters), then sorting through
        ' FormatOrderBy.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Appended after the optional WHERE clause so the SQL clause order holds in both
            ' cases.
            strSql &= " ORDER BY " & FormatOrderBy(strOrderBy)
            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' add parameters if supplied
                scCommand.CommandTimeout = 30
                ' Callers pass new SqlParameter objects each time, because these stay bound to
                ' this command.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSetSort()

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataSet
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataSet containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails

        ' DataSet counterpart of GetDataTableLike: string values match as LIKE patterns, and all
        ' other values match with "=".
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' Wildcards come from the caller's value. A plain string with no % or _ matches
                ' only the whole column value.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' add parameters if supplied
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSetLike()

    ''' <summary>
    ''' Retrieves data from table "SystemIssuesDetails" and returns it as a typed DataSet
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="aspParams">Zero or more SqlParameter objects to filter the retrieved data. Filtering is optional.</param>
    ''' <returns>A typed DataSet containing the requested data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesDetails

        ' Pattern filters as in GetDataSetLike, then sorting through FormatOrderBy.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]"

            ' add the WHERE clause if parameters were supplied
            Dim lstWhere As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The sort is validated after the filters are built. Either failure reaches the caller
            ' as the wrapped ApplicationException below.
            strSql &= " ORDER BY " & FormatOrderBy(strOrderBy)
            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' add parameters if supplied
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSetLikeSort()


    ''' <summary>
    ''' Retrieves a SINGLE row of data from table "SystemIssuesDetails" into a typed DataSet based on unique column(s)
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="lngfldSystemIssuesID">A value for column "fldSystemIssuesID" to base the query on</param>
    ''' <param name="dtfldSystemIssuesDetailsDate">A value for column "fldSystemIssuesDetailsDate" to base the query on</param>
    ''' <returns>A typed DataSet containing the requested row of data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, _
        ByVal dtfldSystemIssuesDetailsDate As Date) As clsDsSystemIssuesDetails

        ' DataSet form of the key lookup on issue ID and entry timestamp. No match leaves the
        ' typed table empty.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]" & _
                " WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Add parameter for each PK column
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                ' The match on the timestamp is exact to the time of day, so the Date passed in
                ' must carry the stored time.
                scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSet()

    ''' <summary>
    ''' Retrieves a SINGLE row of data from table "SystemIssuesDetails" into a typed DataSet based on unique column(s)
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object</param>
    ''' <param name="lngfldSystemIssuesID">A value for column "fldSystemIssuesID" to base the query on</param>
    ''' <param name="dtfldSystemIssuesDetailsDate">A value for column "fldSystemIssuesDetailsDate" to base the query on</param>
    ''' <returns>A typed DataSet containing the requested row of data</returns>
    ''' <remarks>Throws an exception on errors</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, _
        ByVal dtfldSystemIssuesDetailsDate As Date) As clsDsSystemIssuesDetails

        ' Key lookup with a validated sort. The filter values are typed parameters, so only the
        ' rebuilt ORDER BY list is added to the text.
        Try
            'NOTE: Column names in SELECT statement are qualified in case additional tables are added to the statement
            'NOTE: Select statement is hard coded to allow for binary serialization etc.
            Dim strSql As String = _
                "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments]" & _
                " FROM [SystemIssuesDetails]" & _
                " WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate" & _
                " ORDER BY " & FormatOrderBy(strOrderBy)

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Add parameter for each PK column
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
                ' Long is sent as bigint and Date as datetime, as inferred by AddWithValue.
                scCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

                ' Create adapter object
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Fill and return the DataSet
                    Dim dsDataSet As New clsDsSystemIssuesDetails
                    sdaAdapter.Fill(dsDataSet, "SystemIssuesDetails")
                    Return dsDataSet

                End Using

            End Using

        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table " & _
                """SystemIssuesDetails"": " & exError.Message, exError)
        End Try

    End Function ' GetDataSetSort()

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Builds an ORDER BY list from column names of table "SystemIssuesDetails", each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">Comma separated column names, optionally bracketed or qualified with the table name</param>
    ''' <returns>The ORDER BY list with bracketed column names</returns>
    ''' <remarks>Throws an exception if an entry is not a column of the table</remarks>
    Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String

        ' The whitelist of sortable columns. It must match the SELECT list, and the spelling
        ' emitted into SQL is taken from here, not from the caller.
        Dim astrColumns() As String = {"fldSystemIssuesID", "fldSystemIssuesDetailsDate", "fldSystemIssuesDetailsComments"}
        ' Trim with these characters removes every leading and trailing bracket, so
        ' "[[fldSystemIssuesID]]" reduces to the bare name.
        Dim achrBrackets() As Char = New Char() {"["c, "]"c}
        Dim lstItems As New List(Of String)

        ' Splitting on commas means an empty string, a doubled comma or a trailing comma yields an
        ' empty item, which the length check below rejects. A Nothing argument fails here as well,
        ' and the caller wraps that error.
        For Each strItem As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                StringSplitOptions.RemoveEmptyEntries)
            ' Each item must be one or two words: a column, optionally followed by a direction.
            ' Anything longer, such as a COLLATE clause, is rejected rather than passed to SQL.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ArgumentException("Invalid sort expression: " & strItem)
            End If

            Dim astrNames() As String = astrParts(0).Split("."c)
            ' Allows "col" and "SystemIssuesDetails.col", with or without brackets. A
            ' schema-qualified name like "dbo.SystemIssuesDetails.col" has three parts and is
            ' rejected, as is any other table prefix.
            If astrNames.Length > 2 OrElse (astrNames.Length = 2 AndAlso _
                Not String.Equals(astrNames(0).Trim(achrBrackets), "SystemIssuesDetails", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ArgumentException("Invalid sort column: " & astrParts(0))
            End If

            ' The last part is the column name. Brackets are stripped so that "[x]" and "x"
            ' compare the same.
            Dim strRequested As String = astrNames(astrNames.Length - 1).Trim(achrBrackets)
            Dim strColumn As String = Nothing
            For Each strName As String In astrColumns
                ' Matching ignores case, and the name is replaced with the listed spelling. For
                ' example, "FLDSYSTEMISSUESID" is emitted as "[fldSystemIssuesID]".
                If String.Equals(strName, strRequested, StringComparison.OrdinalIgnoreCase) Then
                    strColumn = strName
                    Exit For
                End If
            Next
            ' Not one of the three selected columns, so the whole sort is rejected and no SQL is
            ' run.
            If strColumn Is Nothing Then
                Throw New ArgumentException("Invalid sort column: " & astrParts(0))
            End If

            ' With no direction word, nothing is emitted, and SQL sorts that column ascending.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                ' Only ASC or DESC in any letter case is accepted, and the emitted word is upper
                ' case.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            ' Brackets are added back so the emitted name is always delimited, whatever form the
            ' caller used.
            lstItems.Add("[" & strColumn & "]" & strDirection)
        Next

        ' Example: "SystemIssuesDetails.fldsystemissuesdetailsdate desc, [fldSystemIssuesID]"
        ' becomes "[fldSystemIssuesDetailsDate] DESC, [fldSystemIssuesID]".
        Return Join(lstItems.ToArray, ", ")

    End Function ' FormatOrderBy()

#End Region

End Class ' clsDbSystemIssuesDetails
