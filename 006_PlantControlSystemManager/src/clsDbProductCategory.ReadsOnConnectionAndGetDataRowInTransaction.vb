Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductCategory

#Region "Methods"

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, brackets, commas, dots and spaces.
    ''' </summary>
    ''' <param name="strOrderBy">SQL command ORDER BY clause.</param>
    ''' <returns>True if the clause can be added to the SQL statement.</returns>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' The clause must be a comma-separated list of column names, each optionally followed by
        ' ASC or DESC. So "[ProductCategorySortOrder] DESC, [fldProductCategoryID]" passes, and
        ' any clause with a quote, semicolon, hyphen, parenthesis, @ or further word fails. Nothing
        ' or an empty string returns True without the pattern being run.
        Return String.IsNullOrEmpty(strOrderBy) OrElse Regex.IsMatch(strOrderBy, SortListPattern)
    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataTable.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="lngfldProductCategoryID">Key of the record in the ProductCategory table.</param>
    ''' <returns>clsDtProductCategory DataTable object containing the selected data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As _
        SqlConnection, ByVal lngfldProductCategoryID As _
        Long) As clsDtProductCategory

        ' This is assigned only inside the Using block; the Try either fills it or throws.
        Dim dtData As clsDtProductCategory
        Dim strSQL As String

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory] " & _
                "WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection)
                ' This is in seconds. A query still running after 30 seconds raises SqlException,
                ' which the catch below wraps.
                cmSQL.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the Long, so the key is sent as bigint.
                cmSQL.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dtData = New clsDtProductCategory()
                    ' Fill opens the connection if it is closed and closes it again afterwards; a
                    ' connection that was already open is left open. A key with no match leaves
                    ' the table empty rather than raising an error.
                    daData.Fill(dtData)
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            ' This is rethrown unchanged so a thread abort is not reported as a data-access
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        ' This is only reached after Fill succeeded, because every failure path above throws, so
        ' dtData is always assigned here.
        Return dtData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataTable.
    ''' </summary>
    ''' <param name="strOrderBy">SQL command ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="lngfldProductCategoryID">Key of the record in the ProductCategory table.</param>
    ''' <returns>clsDtProductCategory DataTable object containing the selected data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As _
        SqlConnection, ByVal lngfldProductCategoryID As _
        Long) As clsDtProductCategory

        ' This is the same keyed query as GetDataTable with a checked ORDER BY appended. Sorting
        ' rows that share one key only matters if the key is not unique.
        Dim dtData As clsDtProductCategory
        Dim strSQL As String

        ' catch any database errors
        Try

            ' reject an ORDER BY clause that holds more than column names and directions
            If Not IsSafeOrderBy(strOrderBy) Then
                ' This is thrown inside the Try, so the caller sees it wrapped in the catch's
                ' ApplicationException, after the method prefix, and kept as InnerException. The
                ' rejected clause is never added to the statement.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory] " & _
                "WHERE [fldProductCategoryID] = @fldProductCategoryID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' This sends the key as bigint, the same as in GetDataTable.
                cmSQL.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dtData = New clsDtProductCategory()
                    ' Fill opens a closed connection for the duration of the call and leaves an
                    ' open one open.
                    daData.Fill(dtData)
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As _
        SqlConnection) As clsDsProductCategory

        ' This returns every row of the table, unfiltered and unsorted.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection)
                ' This is the same 30-second limit as the other queries; a timeout surfaces as the
                ' wrapped SqlException.
                cmSQL.CommandTimeout = 30
                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    ' Rows go into the data set's table named "ProductCategory". Fill adds a table
                    ' of that name if the data set has none.
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL command ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As _
        SqlConnection) As clsDsProductCategory

        ' This is the same unfiltered query as GetDataSet with the checked ORDER BY appended.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String

        ' catch any database errors
        Try

            ' reject an ORDER BY clause that holds more than column names and directions
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    ' This is the same table name as GetDataSet, so both fill the same typed
                    ' table.
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">Array of SqlParameter objects that will be used to filter the result set.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As _
        SqlConnection, ByVal ParamArray aspParams As _
        SqlParameter()) As clsDsProductCategory

        ' This is assigned only by the Fill path; any failure in the Try throws instead.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String
        ' This holds one condition per parameter, in the order the parameters were passed, and the
        ' conditions are later joined with AND.
        Dim arWhere As Generic.List(Of String) = New Generic.List(Of String)
        Dim parameter As SqlParameter

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' point to the beginning and end of each parameter
            For Each parameter In aspParams
                ' make sure parameter name has the leading '@'
                If Not parameter.ParameterName.StartsWith("@") Then
                    ' The column name is the parameter name with its '@' cut off, so each name
                    ' must match a ProductCategory column exactly. This check runs before any
                    ' command is created, so a bad name sends nothing to the server.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' store the column name and its associated parameter so you can put them back together when the SQL statement is created
                arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    parameter.ParameterName)
            Next
            ' rebuild the SQL Where clause with the column restriction and associated parameter
            If arWhere.Count > 0 Then
                ' For example, "@ProductID" and "@fldProductCategoryActive" give " WHERE
                ' [ProductID] = @ProductID AND [fldProductCategoryActive] =
                ' @fldProductCategoryActive". With no parameters the WHERE is left off and every
                ' row in the table comes back.
                strSQL &= " WHERE " & Join(arWhere.ToArray(), " AND ")
            End If

            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' A SqlParameter can sit in only one parameter collection, and adding one already
                ' held by another command's collection throws ArgumentException. Callers therefore
                ' pass new parameter objects on each call rather than reusing them.
                cmSQL.Parameters.AddRange(aspParams)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    ' Only the parameters listed in the WHERE text are added, so every parameter
                    ' in the collection is used by the statement.
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL command ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">Array of SqlParameter objects that will be used to filter the result set.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As _
        String, ByVal scConnection As SqlConnection, ByVal ParamArray _
        aspParams() As SqlParameter) As clsDsProductCategory

        ' This filters the same way as GetDataSet with parameters, then sorts by the checked
        ' clause.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String
        Dim arWhere As Generic.List(Of String) = New Generic.List(Of String)
        Dim parameter As SqlParameter

        ' catch any database errors
        Try

            ' reject an ORDER BY clause that holds more than column names and directions
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' point to the beginning and end of each parameter
            For Each parameter In aspParams
                ' make sure parameter name has the leading '@'
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' store the column name and its associated parameter so you can put them back together when the SQL statement is created
                arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    parameter.ParameterName)
            Next
            ' rebuild the SQL Where clause with the column restriction and associated parameter
            If arWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow WHERE in SQL. The clause was checked at the top of the
            ' method, before the statement was built.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' As in GetDataSet, each SqlParameter can belong to one collection only, so the
                ' objects passed in must not already be attached to another command.
                cmSQL.Parameters.AddRange(aspParams)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">Array of SqlParameter objects that will be used to filter the result set.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As _
        SqlConnection, ByVal ParamArray aspParams As _
        SqlParameter()) As clsDsProductCategory

        ' This filters the same way as GetDataSet with parameters, except that string values are
        ' matched with LIKE.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String
        Dim arWhere As Generic.List(Of String) = New Generic.List(Of String)
        Dim parameter As SqlParameter

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' point to the beginning and end of each parameter
            For Each parameter In aspParams
                ' make sure parameter name has the leading '@'
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' store the column name and its associated parameter so you can put them back together when the SQL statement is created
                ' if the parameter is a string, then use Like rather than = for the selection criteria
                If TypeOf (parameter.Value) Is String Then
                    ' A string value is compared with LIKE, so %, _ and [ ] in it act as pattern
                    ' characters. Every other value type, including Nothing and DBNull, is
                    ' compared with =.
                    arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        parameter.ParameterName)
                Else
                    arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        parameter.ParameterName)
                End If
            Next
            ' rebuild the SQL Where clause with the column restriction and associated parameter
            If arWhere.Count > 0 Then
                ' For example, a string "@ProductCategoryDescription" of "Raw%" and a numeric
                ' "@ProductID" give " WHERE [ProductCategoryDescription] LIKE
                ' @ProductCategoryDescription AND [ProductID] = @ProductID".
                strSQL &= " WHERE " & Join(arWhere.ToArray(), " AND ")
            End If

            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL command ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">Array of SqlParameter objects that will be used to filter the result set.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As _
        String, ByVal scConnection As SqlConnection, ByVal ParamArray _
        aspParams() As SqlParameter) As clsDsProductCategory

        ' This is the same LIKE filtering as GetDataSetLike, followed by the checked ORDER BY.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String
        Dim arWhere As Generic.List(Of String) = New Generic.List(Of String)
        Dim parameter As SqlParameter

        ' catch any database errors
        Try

            ' reject an ORDER BY clause that holds more than column names and directions
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' point to the beginning and end of each parameter
            For Each parameter In aspParams
                ' make sure parameter name has the leading '@'
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' store the column name and its associated parameter so you can put them back together when the SQL statement is created
                ' if the parameter is a string, then use Like rather than = for the selection criteria
                If TypeOf (parameter.Value) Is String Then
                    ' Only the runtime type of Value decides between LIKE and =; the parameter's
                    ' SqlDbType is not consulted.
                    arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        parameter.ParameterName)
                Else
                    arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        parameter.ParameterName)
                End If
            Next
            ' rebuild the SQL Where clause with the column restriction and associated parameter
            If arWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arWhere.ToArray(), " AND ")
            End If

            ' This is appended after the optional WHERE, so it applies whether or not any
            ' parameters were passed.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddRange(aspParams)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="lngfldProductCategoryID">Key of the record in the ProductCategory table.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As _
        SqlConnection, ByVal lngfldProductCategoryID As _
        Long) As clsDsProductCategory

        ' This returns at most the rows whose key equals lngfldProductCategoryID. An unknown key
        ' gives an empty table, not an error.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory] " & _
                "WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">SQL command ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="lngfldProductCategoryID">Key of the record in the ProductCategory table.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As _
        SqlConnection, ByVal lngfldProductCategoryID As _
        Long) As clsDsProductCategory

        ' This is the keyed query with the checked ORDER BY; the key is still sent as a parameter,
        ' never as text.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String

        ' catch any database errors
        Try

            ' reject an ORDER BY clause that holds more than column names and directions
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory] " & _
                "WHERE [fldProductCategoryID] = @fldProductCategoryID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves record from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="lngfldProductCategoryID">Key of the record in the ProductCategory table.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As _
        SqlConnection, ByVal lngfldProductCategoryID As _
        Long) As clsDsProductCategory

        ' This fills the data set's ProductCategory table rather than returning a single row, so
        ' callers read the row from that table.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory] " & _
                "WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' The key goes in as a bigint parameter, so its value never becomes part of the
                ' SQL text.
                cmSQL.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetRecord: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves record from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">Array of SqlParameter objects that will be used to filter the result set.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As _
        SqlConnection, ByVal ParamArray aspParams As _
        SqlParameter()) As clsDsProductCategory

        ' This filters the same way as GetDataSet with parameters. Several matching rows all end
        ' up in the table.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String
        Dim arWhere As Generic.List(Of String) = New Generic.List(Of String)
        Dim parameter As SqlParameter

        ' catch any database errors
        Try

            ' build SQL SELECT string, using the parameters in the array passed in
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' point to the beginning and end of each parameter
            For Each parameter In aspParams
                ' make sure parameter name has the leading '@'
                If Not parameter.ParameterName.StartsWith("@") Then
                    ' The name check happens before any SQL runs, so an unprefixed name fails
                    ' without touching the database.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' store the column name and its associated parameter so you can put them back together when the SQL statement is created
                arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    parameter.ParameterName)
            Next
            ' rebuild the SQL Where clause with the column restriction and associated parameter
            If arWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arWhere.ToArray(), " AND ")
            End If

            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' The same parameter objects are added that built the WHERE text, so each
                ' placeholder has exactly one value.
                cmSQL.Parameters.AddRange(aspParams)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetRecord: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves record from the ProductCategory table into a ProductCategory DataSet.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">Array of SqlParameter objects that will be used to filter the result set.</param>
    ''' <returns>clsDsProductCategory DataSet object containing the selected data.</returns>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As _
        SqlConnection, ByVal ParamArray aspParams As _
        SqlParameter()) As clsDsProductCategory

        ' This is the LIKE variant of GetRecord: string values match with LIKE, and other values
        ' with =.
        Dim dsData As clsDsProductCategory
        Dim strSQL As String
        Dim arWhere As Generic.List(Of String) = New Generic.List(Of String)
        Dim parameter As SqlParameter

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' point to the beginning and end of each parameter
            For Each parameter In aspParams
                ' make sure parameter name has the leading '@'
                If Not parameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' store the column name and its associated parameter so you can put them back together when the SQL statement is created
                ' if the parameter is a string, then use Like rather than = for the selection criteria
                If TypeOf (parameter.Value) Is String Then
                    ' This uses the same name-to-column rule as the equality branch; only the
                    ' operator differs.
                    arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        parameter.ParameterName)
                Else
                    arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        parameter.ParameterName)
                End If
            Next
            ' rebuild the SQL Where clause with the column restriction and associated parameter
            If arWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arWhere.ToArray(), " AND ")
            End If

            Using cmSQL = New SqlCommand(strSQL, scConnection)
                cmSQL.CommandTimeout = 30
                ' The parameters passed to this call must not already belong to another command's
                ' collection.
                cmSQL.Parameters.AddRange(aspParams)

                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    dsData = New clsDsProductCategory()
                    daData.Fill(dsData, "ProductCategory")
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetRecord: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataRow.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction object.</param>
    ''' <returns>clsDrProductCategory DataRow object containing the selected data.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction) _
        As clsDrProductCategory

        ' This stays Nothing when the query returns no rows, so callers must test for Nothing
        ' before using the row.
        Dim drData As clsDrProductCategory = Nothing
        Dim strSQL As String

        ' catch any database errors
        Try

            ' build SQL SELECT string
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection, _
                stTransaction)
                ' The command carries stTransaction because SqlClient will not run a command on a
                ' connection with a pending local transaction unless the command is enlisted in
                ' it. Nothing is accepted when no transaction is open.
                cmSQL.CommandTimeout = 30
                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    Using dtData = New clsDtProductCategory()
                        daData.Fill(dtData)
                        ' get the single row that contains the object values
                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is returned. With no WHERE and no ORDER BY, which
                            ' row comes first is left to the server. The cast throws
                            ' InvalidCastException if the table holds rows of another class, and
                            ' the catch wraps it.
                            drData = CType(dtData.Rows(0), clsDrProductCategory)
                        End If
                    End Using
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataRow: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a ProductCategory DataRow.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="stTransaction">SqlTransaction object.</param>
    ''' <param name="aspParams">Array of SqlParameter objects that will be used to filter the result set.</param>
    ''' <returns>clsDrProductCategory DataRow object containing the selected data.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As _
        SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter()) As _
        clsDrProductCategory

        ' This filters the same way as GetDataSet with parameters, but runs inside stTransaction
        ' and hands back only one row.
        Dim drData As clsDrProductCategory = Nothing
        Dim strSQL As String
        Dim arWhere As Generic.List(Of String) = New Generic.List(Of String)
        Dim parameter As SqlParameter

        ' catch any database errors
        Try

            ' build SQL SELECT string, specifying the parameter
            strSQL = "SELECT [fldProductCategoryID], " & _
                "[fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] " & _
                "FROM [ProductCategory]"

            ' point to the beginning and end of each parameter
            For Each parameter In aspParams
                ' make sure parameter name has the leading '@'
                If Not parameter.ParameterName.StartsWith("@") Then
                    ' This is thrown before the command exists, so it never affects stTransaction.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
                End If
                ' store the column name and its associated parameter so you can put them back together when the SQL statement is created
                arWhere.Add("[" & parameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    parameter.ParameterName)
            Next
            ' rebuild the SQL Where clause with the column restriction and associated parameter
            If arWhere.Count > 0 Then
                ' With no parameters the WHERE is left off, and the first row of the whole table
                ' is returned.
                strSQL &= " WHERE " & Join(arWhere.ToArray(), " AND ")
            End If

            ' set up for retrieval
            Using cmSQL = New SqlCommand(strSQL, scConnection, _
                stTransaction)
                cmSQL.CommandTimeout = 30
                ' Each parameter object may belong to only one command, so callers pass new ones
                ' on each call.
                cmSQL.Parameters.AddRange(aspParams)
                ' retrieve data from database
                Using daData = New SqlDataAdapter(cmSQL)
                    Using dtData = New clsDtProductCategory()
                        daData.Fill(dtData)
                        ' get the single row that contains the object values
                        If dtData.Rows.Count > 0 Then
                            ' Several matching rows still yield just the first, and without ORDER
                            ' BY the server decides which one that is. No match leaves drData as
                            ' Nothing.
                            drData = CType(dtData.Rows(0), clsDrProductCategory)
                        End If
                    End Using
                End Using

            End Using

        Catch ex_thread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' pass exception back, along with current method name
            Throw New ApplicationException("clsDbProductCategory.GetDataRow: " & _
                "Error retrieving data from table ""ProductCategory"": " & _
                ex.Message, ex)

        End Try

        Return drData

    End Function

#End Region

End Class
