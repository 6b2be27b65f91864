Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductCategory
#Region "Methods"

#Region "Retrieve"

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a new  <see cref="clsDsProductCategory">clsDsProductCategory</see>.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use to obtain the data.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use to obtain the data or nothing if not enlisted in a transaction.</param>
    ''' <param name="aspParams">Parameter filters for values to filter on in the form "new SqlParameter(%field_name%, %value%)".</param>
    ''' <returns>A new and populated <see cref="clsDsProductCategory">clsDsProductCategory</see>.</returns>
    ''' <remarks>This can be filtered by passing values in through the aspParams array parameter.
    ''' String values are matched with LIKE, all other values must be equal.
    ''' </remarks>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)

            Dim dsDataSet As clsDsProductCategory

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    ' This is raised inside the Try, so it reaches the caller wrapped in a second
                    ' ApplicationException that holds this one as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' Only String values are matched with LIKE; numbers, booleans and DBNull use =. A
                ' DBNull value compared with = matches no rows under the default ANSI_NULLS
                ' setting.
                If TypeOf sprtParam.Value Is String Then
                    ' The column name is the parameter name with the "@" removed. For example,
                    ' "@ProductID" with the value "Wid%" becomes "[ProductID] LIKE @ProductID".
                    ' The caller supplies any % or _ wildcards, and a string without them must
                    ' match the whole value.
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprtParam.ParameterName)
                Else
                    ' Trim removes every leading and trailing '@', so the text after the '@' must
                    ' name a real column of ProductCategory, or the query fails when it runs.
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause and every row of the table is returned.
            ' Several filters are joined with AND, so each one narrows the result.
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Fill the Database with the value
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query still running after 30 seconds fails with a
                ' SqlException, which is wrapped below.
                cmdToExecute.CommandTimeout = 30
                ' These are the same SqlParameter objects named in the WHERE text. ADO.NET allows
                ' a SqlParameter to belong to only one collection at a time, so give each call new
                ' instances.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsProductCategory
                    ' Fill opens a closed connection and closes it again afterwards, and it leaves
                    ' an already open connection open. Either way the caller keeps ownership of
                    ' scConnection.
                    adpAdapter.Fill(dsDataSet, "ProductCategory")
                End Using
            End Using

            Return dsDataSet

        Catch expErr As ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so it keeps its type for
            ' whoever handles it.
            Throw
            Catch expErr As Exception
                ' The original exception is kept as InnerException, and the message names the
                ' table for logging.
                Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Function

    ''' <summary>
    ''' Retrieves data from the table and sorting options into a new  <see cref="clsDsProductCategory">clsDsProductCategory</see>.
    ''' </summary>
    ''' <param name="strOrderBy">Optional comma deliminated list of field names including optional "DESC" clauses to manipulate the sort order</param>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use to obtain the data.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use to obtain the data or nothing if not enlisted in a transaction.</param>
    ''' <param name="aspParams">Parameter filters for values to filter on in the form "new SqlParameter(%field_name%, %value%)".</param>
    ''' <returns>A new and populated <see cref="clsDsProductCategory">clsDsProductCategory</see>.</returns>
    ''' <remarks>This can be filtered by passing values in through the aspParams array parameter.
    ''' String values are matched with LIKE, all other values must be equal.
    ''' </remarks>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

        Try

            Dim strSQL As String
            Dim asWhere As New List(Of String)

            Dim dsDataSet As clsDsProductCategory

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                ' The same '@' rule applies here; a name without it fails before any SQL is sent.
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' String values use LIKE and all others use =, the same as in GetDataSetLike.
                If TypeOf sprtParam.Value Is String Then
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprtParam.ParameterName)
                Else
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
                End If
            Next
            ' The WHERE text has to be complete before ORDER BY is appended below, because SQL
            ' requires the filter before the sort.
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Add the ORDER BY option into the SQL statement
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Fill the Database with the value
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' These parameter instances are now attached to this command, so pass new ones to
                ' any later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsProductCategory
                    ' The rows arrive in the order given by strOrderBy, which SafeOrderBy has
                    ' already checked.
                    adpAdapter.Fill(dsDataSet, "ProductCategory")
                End Using
            End Using

            Return dsDataSet

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a new  <see cref="clsDsProductCategory">clsDsProductCategory</see>.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use to obtain the data.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use to obtain the data or nothing if not enlisted in a transaction.</param>
    ''' <param name="lngfldProductCategoryID">The fldProductCategoryID value of the record to retrieve.</param>
    ''' <returns>A new and populated <see cref="clsDsProductCategory">clsDsProductCategory</see>.</returns>
    ''' <remarks>This finds records based on the primary key values of
    ''' fldProductCategoryID.</remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal lngfldProductCategoryID As Long) As clsDsProductCategory

        Try
            Dim strSQL As String
            Dim dsDataSet As clsDsProductCategory

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' Fill the Database with the value
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers a bigint parameter from the Long value.
                cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
                Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsProductCategory
                    ' If no row matches, the ProductCategory table is left empty; dsDataSet is
                    ' still returned, not Nothing.
                    adpAdapter.Fill(dsDataSet, "ProductCategory")
                End Using
            End Using

            Return dsDataSet

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.GetDataSet: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a new  <see cref="clsDsProductCategory">clsDsProductCategory</see>.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use to obtain the data.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use to obtain the data or nothing if not enlisted in a transaction.</param>
    ''' <param name="lngfldProductCategoryID">The fldProductCategoryID value of the record to retrieve.</param>
    ''' <returns>A new and populated <see cref="clsDsProductCategory">clsDsProductCategory</see>.</returns>
    ''' <remarks>This finds records based on the primary key values of
    ''' fldProductCategoryID.  There should never be more than one record retrieved by this method. If zero 
    ''' records are returned then the Data retrieved is an empty  clsDsProductCategory.</remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal lngfldProductCategoryID As Long) As clsDsProductCategory

        Try

            Dim strSQL As String
            Dim dsDataSet As clsDsProductCategory

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' Fill the Database with the value
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
                Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsProductCategory
                    ' If the key matches no row, an empty dataset is returned rather than Nothing.
                    adpAdapter.Fill(dsDataSet, "ProductCategory")
                End Using
            End Using

            Return dsDataSet

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.GetRecord: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a new  <see cref="clsDsProductCategory">clsDsProductCategory</see>.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use to obtain the data.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use to obtain the data or nothing if not enlisted in a transaction.</param>
    ''' <param name="aspParams">Parameter filters for values to filter on in the form "new SqlParameter(%field_name%, %value%)".</param>
    ''' <returns>A new and populated <see cref="clsDsProductCategory">clsDsProductCategory</see>.</returns>
    ''' <remarks>This finds records that match the filter creatia passed as parameters.
    ''' Multiple filters are matched as an And clause.  Note that more than one record may be found.</remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)

            Dim dsDataSet As clsDsProductCategory

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' Every value, strings included, is compared with =, so a % or _ in a string is
                ' matched as a literal character, not as a wildcard.
                asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
            Next
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Fill the Database with the value
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The parameter collection must contain every name used in the WHERE text, or SQL
                ' Server reports an undeclared variable.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsProductCategory
                    adpAdapter.Fill(dsDataSet, "ProductCategory")
                End Using
            End Using

            Return dsDataSet

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.GetRecord: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Function

    ''' <summary>
    ''' Retrieves data from the ProductCategory table into a new  <see cref="clsDsProductCategory">clsDsProductCategory</see>.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use to obtain the data.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use to obtain the data or nothing if not enlisted in a transaction.</param>
    ''' <param name="aspParams">Parameter filters for values to filter on in the form "new SqlParameter(%field_name%, %value%)".</param>
    ''' <returns>A new and populated <see cref="clsDsProductCategory">clsDsProductCategory</see>.</returns>
    ''' <remarks>This finds records that match the filter creatia passed as parameters.
    ''' Multiple filters are matched as an And clause.  Note that more than one record may be found.</remarks>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)

            Dim dsDataSet As clsDsProductCategory

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' String values use LIKE and all others use =, so this gives the same rows as
                ' GetDataSetLike with the same parameters.
                If TypeOf sprtParam.Value Is String Then
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprtParam.ParameterName)
                Else
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Fill the Database with the value
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsProductCategory
                    adpAdapter.Fill(dsDataSet, "ProductCategory")
                End Using
            End Using

            Return dsDataSet

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.GetRecord: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Function

    ''' <summary>
    ''' Fills the ProductCategory table based on the data in the database.
    ''' </summary>
    ''' <param name="dsDataSet">The <c>DataSet</c> to load the data retrieved in.</param>
    ''' <remarks>This finds all records in the database table.  Note that more than one record may be found.</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSQL As String


            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' This opens its own connection from PcsConnectionString, so the query runs
                ' outside any transaction the caller holds.
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        ' Rows are added to the ProductCategory table of dsDataSet. If that table
                        ' has a primary key, rows with matching keys are refreshed instead of
                        ' being added twice.
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Fills the ProductCategory table based on the data in the database.
    ''' </summary>
    ''' <param name="dsDataSet">The <c>DataSet</c> to load the data retrieved in.</param>
    ''' <param name="strOrderBy">Optional comma deliminated list of field names including optional "DESC" clauses to manipulate the sort order</param>
    ''' <remarks>This finds all records in the database table and returns them sorted.  Note that more than one record may be found.</remarks>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' SafeOrderBy runs while the SQL is built, so an invalid sort string fails before any
        ' connection is opened.
        Try
            Dim strSQL As String

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] ORDER BY " & SafeOrderBy(strOrderBy)

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        ' A table that already holds rows keeps them. The new rows are merged by
                        ' primary key when the table has one, and appended otherwise.
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Fills the ProductCategory table based on the data in the database based on the filter criteria passed.
    ''' </summary>
    ''' <param name="dsDataSet">The <c>DataSet</c> to load the data retrieved in.</param>
    ''' <param name="aspParams">Parameter filters for values to filter on in the form "new SqlParameter(%field_name%, %value%)".</param>
    ''' <remarks>This finds records that match the filter creatia passed as parameters.
    ''' Multiple filters are matched as an And clause.  Note that more than one record may be found.</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim asWhere As New List(Of String)

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' Every value, strings included, is compared with =, and the filters are joined
                ' with AND.
                asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
            Next
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' This connection is separate from any the caller holds, so the caller's
                ' transaction does not apply here.
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Fills the ProductCategory table based on the data in the database based on the filter criteria passed with sort order.
    ''' </summary>
    ''' <param name="dsDataSet">The <c>DataSet</c> to load the data retrieved in.</param>
    ''' <param name="strOrderBy">Optional comma deliminated list of field names including optional "DESC" clauses to manipulate the sort order</param>
    ''' <param name="aspParams">Parameter filters for values to filter on in the form "new SqlParameter(%field_name%, %value%)".</param>
    ''' <remarks>This finds records that match the filter creatia passed as parameters and returns them sorted.
    ''' Multiple filters are matched as an And clause.  Note that more than one record may be found.</remarks>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim asWhere As New List(Of String)

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' Only equality is used here. For pattern matching with a sort, use FillLikeSort.
                asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
            Next
            ' The filters must be complete before ORDER BY is appended, because SQL requires the
            ' WHERE clause first.
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Add the ORDER BY option into the SQL statement
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub


    ''' <summary>
    ''' Fills the ProductCategory table of dsDataSet on its own connection. String parameter values
    ''' are matched with LIKE and all other values with =, and the filters are joined with AND. With
    ''' no parameters, every row is loaded.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' A caller who wants an exact match on a string must pass it without wildcards, or
                ' use Fill.
                If TypeOf sprtParam.Value Is String Then
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprtParam.ParameterName)
                Else
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Works like FillLike and then sorts by strOrderBy, which SafeOrderBy checks before the
    ''' connection is opened.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Add the where clauses to filter the data
            For Each sprtParam As SqlParameter In aspParams
                If sprtParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprtParam.ParameterName)
                End If
                ' String values use LIKE, as in FillLike; the sort is appended only after the
                ' WHERE clause is complete.
                If TypeOf sprtParam.Value Is String Then
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sprtParam.ParameterName)
                Else
                    asWhere.Add("[" & sprtParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sprtParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' Add the ORDER BY option into the SQL statement
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Fills the ProductCategory table based on the data in the database.
    ''' </summary>
    ''' <param name="dsDataSet">The <c>DataSet</c> to load the data retrieved in.</param>
    ''' <param name="lngfldProductCategoryID">The fldProductCategoryID value of the record to retrieve.</param>
    ''' <remarks>This finds records based on the primary key values of
    ''' fldProductCategoryID.</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldProductCategoryID As Long)

        ' This loads at most the rows whose fldProductCategoryID equals the key. If none match,
        ' dsDataSet is left as it was.
        Try
            Dim strSQL As String


            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers a bigint parameter from the Long value.
                    cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Fills the ProductCategory table based on the data in the database.
    ''' </summary>
    ''' <param name="dsDataSet">The <c>DataSet</c> to load the data retrieved in.</param>
    ''' <param name="lngfldProductCategoryID">The fldProductCategoryID value of the record to retrieve.</param>
    ''' <param name="strOrderBy">Optional comma deliminated list of field names including optional "DESC" clauses to manipulate the sort order</param>
    ''' <remarks>This finds records based on the primary key values of
    ''' fldProductCategoryID.</remarks>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldProductCategoryID As Long)

        ' strOrderBy is checked by SafeOrderBy before the connection is opened.
        Try
            Dim strSQL As String


            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID ORDER BY " & SafeOrderBy(strOrderBy)

            ' Fill the Database with the value
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)
                    Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                        adpAdapter.Fill(dsDataSet, "ProductCategory")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Reads every row on a connection the caller supplies, with no transaction attached, so the
    ''' connection must not have an open transaction. Fill opens and closes the connection if it is
    ''' closed, and leaves it open otherwise.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            Dim strSQL As String

            ' Start the SQL statement
            strSQL = "SELECT [fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive] FROM [ProductCategory]"

            ' Fill the Database with the value
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(cmdToExecute)
                    adpAdapter.Fill(dsDataSet, "ProductCategory")
                End Using
            End Using
        Catch expErr As ThreadAbortException
            Throw
            Catch expErr As Exception
                ' Errors from the caller's connection are wrapped the same way, with the original
                ' kept as InnerException.
                Throw New ApplicationException("clsDbProductCategory.Fill: Error retrieving data from table ""ProductCategory"": " & expErr.Message, expErr)

            End Try

    End Sub

    ''' <summary>
    ''' Rejects sort clauses that are not a comma separated list of column names, each with an optional ASC or DESC.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If
        ' Each comma-separated term must be one name, bare or in square brackets, optionally
        ' qualified with dots, and may end in ASC or DESC in any letter case. For example
        ' "ProductCategorySortOrder DESC, [ProductID]" passes, while "ProductID DESC NULLS"
        ' throws, and so does a trailing comma, because it leaves an empty term.
        Dim rxTerm As New Regex("^\s*(\[[^\]]+\]|\w+)(\s*\.\s*(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase)
        ' The split is made at every comma, so a bracketed name that itself contains a comma is
        ' cut in two and rejected.
        For Each strTerm As String In strOrderBy.Split(","c)
            If Not rxTerm.IsMatch(strTerm) Then
                ' Callers run this inside their Try, so they receive it wrapped in an
                ' ApplicationException, with this exception as its InnerException.
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input string is returned as given, not rebuilt, so its spacing, brackets and letter
        ' case reach the SQL exactly as written.
        Return strOrderBy
    End Function

#End Region

#End Region

End Class
