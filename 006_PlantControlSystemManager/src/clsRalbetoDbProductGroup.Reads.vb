Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading


Partial Friend NotInheritable Class clsRalbetoDbProductGroup


    ' **
    ' ** CheckProductGroupOrderBy - Accepts only the table's columns, optionally with ASC or DESC
    ' **
    ' ** strOrderBy       - The ORDER BY criteria
    ' **
    Private Shared Function CheckProductGroupOrderBy(ByVal strOrderBy As String) As String
        Dim strItem As String

        ' A Nothing sort string is turned into "", which splits into a single empty item. The
        ' pattern requires a column name, so a missing or empty sort order throws instead of
        ' leaving a bare ORDER BY. A trailing comma throws the same way, because
        ' "ProductGroupID," yields an empty second item.
        For Each strItem In If(strOrderBy, "").Split(","c)
            ' Each comma-separated item must be exactly one of the three column names. It may
            ' be written bare, in brackets, or prefixed with ProductGroup, and may be followed
            ' by ASC or DESC, in any letter case. For example, "ProductGroupDescription DESC,
            ' [ProductGroup].[ProductGroupID]" passes. "1", "NEWID()" or
            ' "ProductGroupDescription; SELECT" fail and throw, so only column sorts reach the
            ' query text.
            If Not Regex.IsMatch(strItem, "^\s*(\[?ProductGroup\]?\.)?\[?(ProductGroupID|ProductGroupDescription|ProductGroupActive)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' The caller's string comes back unchanged, with spacing and case kept. This function
        ' only checks it and never rewrites it.
        Return strOrderBy
    End Function

    ' **
    ' ** GetDataTableSort - Gets rows from the database table
    ' **
    ' ** strOrderBy       - The ORDER BY criteria
    ' ** intProductGroupID  - Unique identifier
    ' **
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intProductGroupID As Integer) As clsRalbetoDtProductGroup
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String

            ' The sort text is checked before the connection is opened, so an invalid order
            ' costs no round trip. The check runs inside the Try, so its exception reaches the
            ' caller wrapped by the Catch below, with the check's message kept as the inner
            ' exception. The id travels as a parameter, and only the checked sort text is
            ' concatenated.
            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID ORDER BY " & CheckProductGroupOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    ' CommandTimeout is measured in seconds. A query that runs longer raises a
                    ' SqlException, which the Catch below wraps.
                    scCommand.CommandTimeout = 15

                    ' AddWithValue takes the parameter type from the Integer argument, so the
                    ' id is sent as an int.
                    scCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)
                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed data table to hold the data
                        '
                        Dim dt As New clsRalbetoDtProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(dt)
                        ' Fill has already buffered every row into dt, so the connection can
                        ' be released before the table is returned to the caller.
                        scConnection.Close()

                        '
                        ' Return the data in a typed DataTable
                        '
                        Return dt
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            ' ThreadAbortException is passed on untouched so that an aborting thread is not
            ' reported as a data error. Every other exception, including a timeout, a failed
            ' connection or a rejected sort or parameter, is rethrown as an
            ' ApplicationException. That exception carries the table name and the original
            ' message, with the original as InnerException.
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataTable: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ' **
    ' ** GetDataSet - Gets the rows from the database table
    ' **
    Friend Shared Function GetDataSet() As clsRalbetoDsProductGroup
        ' GetDataSet with no arguments returns every row, unfiltered and in no fixed order.
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String


            ' Fill maps the result to the table named "ProductGroup" in the typed dataset, the
            ' same name used by every dataset method here.
            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' GetDataSetSort - Returns every row of [ProductGroup], ordered by strOrderBy, which must
    ''' pass CheckProductGroupOrderBy. The sort is required, and Nothing or "" throws.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsProductGroup
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String


            ' The sort text is validated before it is joined to the query. It is the only
            ' caller-supplied text in this statement.
            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] ORDER BY " & CheckProductGroupOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ' **
    ' ** GetDataSet - Gets the rows from the database table
    ' **
    ' ** aspParams  - Array of parameters used to select records from the database table
    ' **
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductGroup
        ' Passing Nothing as the array itself, instead of no arguments, makes the For Each
        ' below fail, and that failure comes back wrapped as an ApplicationException.
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            ' Each parameter name also serves as the column name, so "@ProductGroupActive"
            ' becomes the condition "[ProductGroupActive] = @ProductGroupActive". A parameter
            ' must therefore be named after a column of [ProductGroup]. Any other name reaches
            ' the server as an unknown column, and that failure comes back wrapped by the
            ' Catch below. Trim removes "@" from both ends of the name, and a name without the
            ' leading "@" is refused before any connection is opened.
            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    '
                    ' Add the parameter name to the list
                    '
                    cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the list stays empty and no WHERE is added, so every row of
            ' the table is returned. Two parameters give "WHERE [ProductGroupActive] =
            ' @ProductGroupActive AND [ProductGroupDescription] = @ProductGroupDescription",
            ' and a row must satisfy all of the conditions.
            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    ' The parameters are added after the timeout is set. The names in the SQL
                    ' text match the collection because the WHERE clause was built from those
                    ' same names.
                    scCommand.CommandTimeout = 15

                    '
                    ' Add the parameter array to the command object
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' GetDataSetSort - Exact-match filter as in GetDataSet(aspParams), followed by a required,
    ''' validated sort. No parameters means all rows, sorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductGroup
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            ' The same name-to-column rule applies: "@ProductGroupID" filters on
            ' [ProductGroupID] with "=", whatever the value's type.
            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    '
                    ' Add the parameter name to the list
                    '
                    cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' An empty parameter list leaves out WHERE, but ORDER BY is still appended.
            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            ' ORDER BY is appended only after the WHERE clause is complete, because SQL
            ' requires that order. An invalid sort throws here, before any connection is
            ' opened.
            strSQLQuery &= " ORDER BY " & CheckProductGroupOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    '
                    ' Add the parameter array to the command object
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ' **
    ' ** GetDataSetLike - Gets the rows from the database table matching the provided parameters
    ' **
    ' ** aspParams  - Array of parameters used to select records from the database table
    ' **
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductGroup
        ' GetDataSetLike - Like GetDataSet(aspParams), except that string values are matched
        ' with LIKE instead of "=".
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only a value whose runtime type is String is compared with LIKE, so the
                    ' caller supplies any wildcards. For example, "Pump%" matches descriptions
                    ' that start with "Pump", while a string with no % or _ acts as a plain
                    ' comparison. Integer and Boolean values use "=", as does a Value left as
                    ' Nothing or DBNull. Under the default ANSI_NULLS setting, "= NULL"
                    ' matches no rows.
                    If TypeOf spParam.Value Is String Then
                        '
                        ' Join the field name with the parameter using a "like" comparison
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        '
                        ' Add the parameter name to the list
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' Conditions are combined with AND, so a LIKE on the description and "=" on the
            ' active flag must both hold for a row to be returned.
            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    '
                    ' Add the parameter array to the command object
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' GetDataSetLikeSort - Builds the pattern filter of GetDataSetLike, then applies the
    ''' required, validated sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductGroup
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values use LIKE with caller-supplied wildcards, and every other
                    ' value uses "=".
                    If TypeOf spParam.Value Is String Then
                        '
                        ' Join the field name with the parameter using a "like" comparison
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        '
                        ' Add the parameter name to the list
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            ' As above, the checked ORDER BY must follow the finished WHERE clause, and a bad
            ' sort stops the call before the connection opens.
            strSQLQuery &= " ORDER BY " & CheckProductGroupOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    '
                    ' Add the parameter array to the command object
                    '
                    scCommand.Parameters.AddRange(aspParams)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' GetDataSet(intProductGroupID) - Returns the rows with that id in the dataset's
    ''' "ProductGroup" table. The table is empty when no group has that id.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intProductGroupID As Integer) As clsRalbetoDsProductGroup
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String


            ' The id is sent as a parameter and is never joined into the text.
            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' GetDataSetSort(strOrderBy, intProductGroupID) - Filters by id and then sorts. The sort
    ''' is still validated and required even when a single row is expected.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intProductGroupID As Integer) As clsRalbetoDsProductGroup
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String


            ' The sort is checked before the connection opens, and an invalid sort is wrapped
            ' by the Catch below.
            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID ORDER BY " & CheckProductGroupOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ' **
    ' ** Function: GetRecord()
    ' **
    ' ** Purpose: Gets a record and fills a clsRalbetoDsProductGroup class with data
    ' **          from [ProductGroup]
    ' **
    ' ** Returns: A clsRalbetoDsProductGroup filled with DATA
    ' **
    Friend Shared Function GetRecord(ByVal intProductGroupID As Integer) As clsRalbetoDsProductGroup
        ' GetRecord returns a dataset, not a single row. Its "ProductGroup" table is empty
        ' when no group has the id.
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetRecord: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ' **
    ' ** Function: GetRecord()
    ' **
    ' ** Purpose: Gets a record and fills a clsRalbetoDsProductGroup class with data
    ' **          from [ProductGroup]
    ' **
    ' ** aspParams  - Array of parameters used to select records from the database table
    ' **
    ' ** Returns: A clsRalbetoDsProductGroup filled with DATA
    ' **
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductGroup
        ' GetRecord(aspParams) returns every row matching all the exact-match parameters, not
        ' just one. With no parameters it returns the whole table.
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    '
                    ' Add the parameter name to the list
                    '
                    cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters no WHERE is added, and the dataset then holds every row.
            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    ' AddRange attaches the caller's own SqlParameter objects to this
                    ' command's collection. ADO.NET refuses to add a parameter that already
                    ' belongs to another collection, so reusing the same parameter objects in
                    ' a later call fails. Each call therefore needs freshly created
                    ' parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetRecord: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function

    ' **
    ' ** Function: GetRecordLike()
    ' **
    ' ** Purpose: Gets a record and fills a clsRalbetoDsProductGroup class with data
    ' **          from [ProductGroup]
    ' **
    ' ** aspParams  - Array of parameters used to select records from the database table
    ' **
    ' ** Returns: A clsRalbetoDsProductGroup filled with DATA
    ' **
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductGroup
        ' GetRecordLike returns every matching row in a dataset. String values are matched
        ' with LIKE and must carry their own wildcards.
        Try
            '
            ' Create the SQL query string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Whether LIKE is used is decided by the value's runtime type, not by the
                    ' column. A description passed as a String uses LIKE, while an id or flag
                    ' uses "=".
                    If TypeOf spParam.Value Is String Then
                        '
                        ' Join the field name with the parameter using a "like" comparison
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        '
                        ' Add the parameter name to the list
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' An empty parameter list gives an unfiltered query over every row.
            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                '
                ' Create the SQL command object for the query
                '
                Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The caller's parameter objects become part of this command's collection.
                    ' Each call needs its own set.
                    scCommand.Parameters.AddRange(aspParams)

                    '
                    ' Create a data adapter for the SQL query
                    '
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        '
                        ' Create the typed dataset to hold the data
                        '
                        Dim ds As New clsRalbetoDsProductGroup()

                        '
                        ' Retrieve the data
                        '
                        sdaDataAdapter.Fill(ds, "ProductGroup")
                        scConnection.Close()

                        '
                        ' Return the data
                        '
                        Return ds
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetRecord: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try
    End Function
    ' **
    ' ** Function: GetDataRow()
    ' **
    ' ** Returns the first row of the [ProductGroup]
    ' **
    ' ** Returns: First row of the data table in a DataRow
    ' **
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrProductGroup
        ' The caller owns scConnection, and this method never opens, closes or disposes it.
        ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again
        ' afterwards. It leaves an already open connection open, so the method also works
        ' inside a caller's open connection. The result stays Nothing when the query returns
        ' no rows.
        Dim drDataRow As clsRalbetoDrProductGroup = Nothing

        Try
            '
            ' Create the SQL string
            '
            Dim strSQLQuery As String

            ' There is no WHERE and no ORDER BY, so the row returned is simply whichever one
            ' the server sends first. No particular row is guaranteed.
            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            '
            ' Create the SQL command object for the query
            '
            Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 15

                '
                ' Create a data adapter for the SQL query
                '
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    '
                    ' Create the typed data table to hold the data
                    '
                    Using dtTable As New clsRalbetoDtProductGroup()
                        '
                        ' Fill the typed data table with the data
                        '
                        sdaDataAdapter.Fill(dtTable)

                        ' Only the first row is handed back, and any further rows are not
                        ' returned. On an empty result the Nothing set above is kept.
                        If dtTable.Rows.Count > 0 Then
                            '
                            ' Set the data row reference to the first table row
                            '
                            drDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try

        '
        ' Return the data row
        '
        Return drDataRow
    End Function
    ' **
    ' ** Function: GetDataRow()
    ' **
    ' ** Returns the first row of the [ProductGroup]
    ' **
    ' ** Returns: First row of the data table in a DataRow
    ' **
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductGroup
        ' The caller owns scConnection, which is never opened, closed or disposed here. Fill
        ' opens it for the call only if it was closed. The result is Nothing when nothing
        ' matches.
        Dim drDataRow As clsRalbetoDrProductGroup = Nothing

        Try
            '
            ' Create the SQL string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            ' Names map to columns as in GetDataSet(aspParams), and a missing "@" throws
            ' before the query runs.
            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    '
                    ' Add the parameter name to the list
                    '
                    cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the first row of the whole table is returned. Without ORDER
            ' BY, which row comes first is not fixed.
            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            '
            ' Create the SQL command object for the query
            '
            Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                ' CommandTimeout is in seconds. A timeout raises a SqlException, which is
                ' wrapped below.
                scCommand.CommandTimeout = 15

                ' The caller's SqlParameter objects stay attached to this command's
                ' collection. ADO.NET refuses to add one that is already in another
                ' collection, so each call needs new parameters.
                scCommand.Parameters.AddRange(aspParams)

                '
                ' Create a data adapter for the SQL query
                '
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    '
                    ' Create the typed data table to hold the data
                    '
                    Using dtTable As New clsRalbetoDtProductGroup()
                        '
                        ' Fill the typed data table with the data
                        '
                        sdaDataAdapter.Fill(dtTable)

                        ' Only the first matching row is returned, and the remaining matches
                        ' are not.
                        If dtTable.Rows.Count > 0 Then
                            '
                            ' Set the data row reference to the first table row
                            '
                            drDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try

        '
        ' Return the data row
        '
        Return drDataRow
    End Function
    ' **
    ' ** Function: GetDataRowLike()
    ' **
    ' ** Returns the first row of the [ProductGroup]
    ' **
    ' ** scConnection  - SQL connection to use
    ' **
    ' ** Returns: First row of the data table in a DataRow
    ' **
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductGroup
        ' The caller owns scConnection as in GetDataRow. String values are matched with LIKE,
        ' other values with "=". Nothing is returned when no row matches.
        Dim drDataRow As clsRalbetoDrProductGroup = Nothing

        Try
            '
            ' Create the SQL string
            '
            Dim strSQLQuery As String
            Dim spParam As SqlParameter
            Dim cl_Sql_Parameters As New Collections.Generic.List(Of String)


            strSQLQuery = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

            For Each spParam In aspParams
                '
                ' Check if the parameter name includes the leading "@"
                '
                If spParam.ParameterName.StartsWith("@") = False Then
                    '
                    ' The parameter is not a valid SQL parameter
                    '
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A string without % or _ acts as a plain comparison. "Pump%" selects
                    ' descriptions starting with "Pump".
                    If TypeOf spParam.Value Is String Then
                        '
                        ' Join the field name with the parameter using a "like" comparison
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        '
                        ' Add the parameter name to the list
                        '
                        cl_Sql_Parameters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If cl_Sql_Parameters.Count > 0 Then
                '
                ' Add the search parameters to the query
                '
                strSQLQuery &= " WHERE " & Join(cl_Sql_Parameters.ToArray(), " AND ")
            End If

            '
            ' Create the SQL command object for the query
            '
            Using scCommand As New SqlCommand(strSQLQuery, scConnection)
                scCommand.CommandTimeout = 15

                ' The parameters are attached to this command, so a parameter object already
                ' used in another call is refused.
                scCommand.Parameters.AddRange(aspParams)

                '
                ' Create a data adapter for the SQL query
                '
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    '
                    ' Create the typed data table to hold the data
                    '
                    Using dtTable As New clsRalbetoDtProductGroup()
                        '
                        ' Fill the typed data table with the data
                        '
                        sdaDataAdapter.Fill(dtTable)

                        ' With several matches only the first row is returned, and without
                        ' ORDER BY the row chosen is not fixed.
                        If dtTable.Rows.Count > 0 Then
                            '
                            ' Set the data row reference to the first table row
                            '
                            drDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            '
            ' Wrap the exception
            '
            Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataRow: Error retrieving data from table ""ProductGroup"": " & ex.Message, ex)
        End Try

        '
        ' Return the data row
        '
        Return drDataRow
    End Function
End Class
