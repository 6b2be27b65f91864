Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductRetail

#Region " FILL DATATABLE "

    ' *********************************************************************************************************
    '                   Fill datatable from query with NO parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table from query with NO parameter
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <returns>clsDtProductRetail</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProductRetail
        Try
            ' ORDER BY cannot take a column name as a bound parameter, so the sort text goes
            ' into the SQL string. CheckOrderByClause runs first, and its ArgumentException
            ' reaches the handler below.
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]" & _
                " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                ' This is 30 seconds. A query that runs longer raises a SqlException, which
                ' the general handler wraps.
                cmdLoad.CommandTimeout = 30
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataTableSort = New clsDtProductRetail
                    ' Fill opens the connection if it is closed and closes it again
                    ' afterwards. A connection that was already open is left open. No matching
                    ' rows gives an empty table, not an error.
                    daLoad.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is caught on its own so it is rethrown as it is, instead of being
            ' wrapped into an ApplicationException by the general handler.
            Throw
        Catch exp As Exception
            ' Every failure reaches the caller as an ApplicationException with the original
            ' exception as InnerException. This includes the parameter-name and sort checks.
            Throw New System.ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill datatable from query with parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table from query with parameters
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">Sql parameters</param>
    ''' <returns>clsDtProductRetail</returns>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            ' Each parameter supplies both a value and the column it filters. With no
            ' parameters the loop adds nothing, no WHERE is built, and every row is returned.
            For Each spCurrent In aspParams
                ' SQL Server placeholders begin with '@', and the column name is found by
                ' removing it, so a name without it cannot serve as both.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped in a
                    ' second ApplicationException.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' For example, a parameter named "@ProductRetailGroup" gives
                ' "[ProductRetailGroup] = @ProductRetailGroup". Trim strips '@' from both ends
                ' of the name.
                liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next
            If liConditions.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter.
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' The same parameter objects are bound here, so their names match the
                ' placeholders built above. A SqlParameter can belong to only one command's
                ' collection, so pass new parameter objects on each call.
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataTable = New clsDtProductRetail
                    ' The result is an empty table when no row matches all conditions.
                    daLoad.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill datatable from query with parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table from query with parameters
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">Sql parameters</param>
    ''' <returns>clsDtProductRetail</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            ' The WHERE clause is built in the same way as in GetDataTable: one "[column] =
            ' @column" per parameter, joined with AND.
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' This is wrapped by the general handler below, like any other failure.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next
            If liConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            ' ORDER BY must follow WHERE in the statement, so it is appended only after the
            ' conditions. The sort text is checked, not bound.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' Parameters are bound after the full SQL is built. Only their names appear in
                ' the text, never their values.
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataTableSort = New clsDtProductRetail
                    daLoad.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill datatable from query with Like instruction 
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table from query by like conditions
    ''' </summary>
    ''' <remarks>
    ''' This module should be used in conjunction with an ASP.NET object data source control to implement searching using the "LIKE" operator
    ''' 1. Set the FilterExpression property of the ObjectDataSourceControl to "ColumnName LIKE '%{0}%'"
    '''    Using the appropriate column name for the search text field
    ''' 2. On your web page, place a textbox control to accept user input, and a submit button to control the searchis submitted
    ''' 3. In the method for the submit button's "OnClick" event, add the code to re-bind the gridview, passing the user input search text as a parameter
    '''    for example:
    '''    
    '''        Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
    '''            rgvResults.DataBind()
    '''        End Sub
    '''    
    ''' </remarks>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        ' Matching mode is chosen per parameter by the runtime type of its Value, not by its
        ' SqlDbType.
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Only string values use LIKE, so the caller supplies the wildcards. A value
                ' of "Ret%" matches every value starting with "Ret", while a value with no %
                ' or _ behaves like equality. Numbers and other types keep exact matching.
                If TypeOf (spCurrent.Value) Is String Then
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    ' A DBNull value also lands here. "= @p" never matches a NULL column under
                    ' the default ANSI_NULLS setting, so such a parameter yields no rows.
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                ' String and non-string conditions can be mixed, and all of them must hold for
                ' a row to be returned.
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataTableLike = New clsDtProductRetail
                    daLoad.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill datatable from query with Like instruction 
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table sort by like conditions
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">Sql parameters</param>
    ''' <returns>clsDtProductRetail</returns>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetail
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' A string value is compared with LIKE and any other value with =, the same as
                ' in GetDataTableLike.
                If TypeOf (spCurrent.Value) Is String Then
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            ' Sorting is applied after the LIKE filtering, and the sort text goes through the
            ' same check as the other sorted queries.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataTableLikeSort = New clsDtProductRetail
                    daLoad.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill datatable from query with appropriate parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table for one company
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="lngfldProductRetailCompanyID">Long parameter: fldProductRetailCompanyID</param>
    ''' <returns>clsDtProductRetail</returns>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Long) As clsDtProductRetail
        Try
            ' The company ID is always bound as a parameter, never concatenated into the SQL.
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]" & _
                " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the value is sent as
                ' bigint.
                cmdLoad.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataTable = New clsDtProductRetail
                    ' A company with no rows gives an empty table. All rows for the company
                    ' are returned, with no limit on their number.
                    daLoad.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill datatable from query with appropriate parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table for one company, sorted
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="lngfldProductRetailCompanyID">Long parameter: fldProductRetailCompanyID</param>
    ''' <returns>clsDtProductRetail</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Long) As clsDtProductRetail
        Try
            ' WHERE precedes ORDER BY as SQL requires, and only the sort text is spliced in
            ' after validation.
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]" & _
                " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID" & _
                " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' The name here must match the placeholder in the WHERE clause, including the
                ' '@'.
                cmdLoad.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataTableSort = New clsDtProductRetail
                    daLoad.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region " FILL DATASET "

    ' *********************************************************************************************************
    '                   Fill dataset from query with NO parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table from query with NO parameter
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <returns>clsDsProductRetail</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProductRetail
        Try
            ' With no WHERE clause, every row of the table is loaded into memory.
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSet = New clsDsProductRetail
                    ' Rows go into the dataset table named "ProductRetail". If the dataset has
                    ' no table by that name, Fill adds a new one, so this name must stay in
                    ' step with the dataset's table.
                    daLoad.Fill(GetDataSet, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Dataset loaders use the GetDataSet prefix in the message. The original error is
            ' kept as InnerException.
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill dataset from query without parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table from query without parameter
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <returns>clsDsProductRetail</returns>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsProductRetail
        Try
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]" & _
                " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSetSort = New clsDsProductRetail
                    ' The table name gives the same mapping as in GetDataSet. The sort order
                    ' set by ORDER BY is kept in the filled rows.
                    daLoad.Fill(GetDataSetSort, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill dataset from query with parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table with parameters
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">Sql parameters</param>
    ''' <returns>clsDsProductRetail</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            ' An empty parameter list leaves out the WHERE clause, so the whole table is
            ' returned.
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The column name comes from the parameter name, with the '@' removed from
                ' both ends.
                liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next
            If liConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' The parameters are attached to this command's collection and stay attached
                ' after it is disposed, so the same objects cannot be passed to a later call.
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSet = New clsDsProductRetail
                    ' The dataset table keeps whatever rows Fill returns, possibly none.
                    daLoad.Fill(GetDataSet, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill dataset from query with parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Sort data to ProductRetail table from query with parameters
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">Sql parameters</param>
    ''' <returns>clsDsProductRetail</returns>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The filtering rules are the same as in GetDataSet, and the sort text is
                ' appended only after the WHERE clause.
                liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
            Next
            If liConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            ' The sort text is validated here rather than bound, because a column name cannot
            ' be a parameter.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSetSort = New clsDsProductRetail
                    daLoad.Fill(GetDataSetSort, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill dataset from query with Like instruction 
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table from query by like conditions
    ''' </summary>
    ''' <remarks>
    ''' This module should be used in conjunction with an ASP.NET object data source control to implement searching using the "LIKE" operator
    ''' 1. Set the FilterExpression property of the ObjectDataSourceControl to "ColumnName LIKE '%{0}%'"
    '''    Using the appropriate column name for the search text field
    ''' 2. On your web page, place a textbox control to accept user input, and a submit button to control the searchis submitted
    ''' 3. In the method for the submit button's "OnClick" event, add the code to re-bind the gridview, passing the user input search text as a parameter
    '''    for example:
    '''    
    '''        Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
    '''            rgvResults.DataBind()
    '''        End Sub
    '''    
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Only a string Value selects LIKE, so wildcards must already be in the value.
                ' For example, "%Group%" matches values containing "Group".
                If TypeOf (spCurrent.Value) Is String Then
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    ' Any non-string Value, DBNull included, gives exact equality. DBNull
                    ' therefore matches no row under default ANSI_NULLS.
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSetLike = New clsDsProductRetail
                    daLoad.Fill(GetDataSetLike, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill dataset from query with Like instruction 
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data and sort to ProductRetail table from query by like conditions
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="aspParams">Sql parameters</param>
    ''' <returns>clsDsProductRetail</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetail
        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                If TypeOf (spCurrent.Value) Is String Then
                    ' The LIKE or = choice per parameter is the same as in GetDataSetLike.
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] LIKE " & spCurrent.ParameterName)
                Else
                    liConditions.Add("[" & spCurrent.ParameterName.Trim("@") & "] = " & spCurrent.ParameterName)
                End If
            Next
            If liConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(liConditions.ToArray(), " AND ")
            End If
            ' The ORDER BY clause follows the combined WHERE clause, and invalid sort text
            ' stops the call before any query runs.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddRange(aspParams)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSetLikeSort = New clsDsProductRetail
                    daLoad.Fill(GetDataSetLikeSort, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill dataset from query with appropriate parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table for one company
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="lngfldProductRetailCompanyID">Long parameter: fldProductRetailCompanyID</param>
    ''' <returns>clsDsProductRetail</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Long) As clsDsProductRetail
        Try
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]" & _
                " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' The Long is sent as a bigint parameter named to match the WHERE placeholder.
                cmdLoad.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSet = New clsDsProductRetail
                    daLoad.Fill(GetDataSet, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

    ' *********************************************************************************************************
    '                   Fill dataset from query with appropriate parameters
    ' *********************************************************************************************************
    '''<summary>
    ''' Load data to ProductRetail table for one company, sorted
    ''' </summary>
    ''' <param name="strOrderBy">Sort column name</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="lngfldProductRetailCompanyID">Long parameter: fldProductRetailCompanyID</param>
    ''' <returns>clsDsProductRetail</returns>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Long) As clsDsProductRetail
        Try
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]" & _
                " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID" & _
                " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                ' The parameter name must stay identical to the placeholder in the WHERE
                ' clause above.
                cmdLoad.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetDataSetSort = New clsDsProductRetail
                    daLoad.Fill(GetDataSetSort, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region " FILL INSTANCE "

    ' *********************************************************************************************************
    '                   Fill instance from query
    ' *********************************************************************************************************
    ''' <summary>
    ''' Loads the ProductRetail records of one company
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Long) As clsDsProductRetail
        ' This loads every row for the company, not a single record. The dataset may hold zero
        ' or many rows, so callers must not assume exactly one.
        Try
            Dim strSQL As String = "SELECT " & _
                "[fldProductRetailCompanyID], " & _
                "[fldProductRetailLevel], " & _
                "[ProductRetailMargin], " & _
                "[ProductRetailGroup] " & _
                "FROM [ProductRetail]" & _
                " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"
            Using cmdLoad As New SqlCommand(strSQL, scConnection)
                cmdLoad.CommandTimeout = 30
                cmdLoad.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)
                Using daLoad As New SqlDataAdapter(cmdLoad)
                    GetRecord = New clsDsProductRetail
                    ' The rows land in the "ProductRetail" table of the dataset. An unknown
                    ' company ID leaves that table empty instead of raising an error.
                    daLoad.Fill(GetRecord, "ProductRetail")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Failures reach the caller as an ApplicationException with the GetRecord prefix
            ' and the original exception inside.
            Throw New System.ApplicationException("clsDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & exp.Message, exp)
        End Try
    End Function

#End Region

    ' Accepts only column names, brackets, dots, commas and spaces (so ASC/DESC still work)
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' The whole string must match and hold at least one column name, each with an optional
        ' ASC or DESC. For example, "[fldProductRetailLevel] DESC, ProductRetailGroup" passes,
        ' but any quote, semicolon, parenthesis or dash is rejected. An empty string fails the
        ' match, and Nothing makes Regex.IsMatch throw ArgumentNullException, which every
        ' caller wraps.
        If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New System.ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The text is returned unchanged. The check does not confirm that the named columns
        ' exist, so an unknown column only fails when the query runs, as a SqlException.
        Return strOrderBy
    End Function

End Class
