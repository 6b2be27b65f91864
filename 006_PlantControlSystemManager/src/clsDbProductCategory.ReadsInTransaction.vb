Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductCategory

#Region "Standard Data Access Methods"

#Region "GetDataRow Methods"

        ' Returns instance of the strongly typed DataRow from 
        ' table "ProductCategory" using a list of field values
        ' using SQL LIKE in WHERE clauses
        Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductCategory.clsDrProductCategory
            ' Returns Nothing rather than an empty row when no row matches. Every other failure,
            ' including a parameter name without '@', reaches the caller as an
            ' ApplicationException with the original exception as InnerException.
            Dim drData As clsDbProductCategory.clsDrProductCategory = Nothing

            Try
                Dim strSQL As String
                Dim param As SqlParameter
                Dim lstWhereClauses As New List(Of String)

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Add a WHERE clause for each parameter passed to this method
                For Each param In aspParams
                    ' All names are checked before the command is created, so a bad name fails
                    ' before anything is sent to the server. The name with '@' trimmed off becomes
                    ' the column name, so every parameter has to be named after a column, such as
                    ' "@ProductID".
                    If (Not param.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If

                    If (TypeOf param.Value Is String) Then
                        ' Only String values are compared with LIKE, and any % or _ wildcards come
                        ' from the caller's value. Numbers, Booleans and all other value types are
                        ' compared with "=".
                        lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & param.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                    End If
                Next

                ' Finally, join all of the WHERE clauses
                If (lstWhereClauses.Count > 0) Then
                    ' Clauses are joined with AND, so a row must satisfy every filter. For
                    ' example, "@ProductCategoryDescription" = "Red%" and "@ProductCategoryActive"
                    ' = True give WHERE [ProductCategoryDescription] LIKE
                    ' @ProductCategoryDescription AND [ProductCategoryActive] =
                    ' @ProductCategoryActive. With no parameters there is no WHERE, and all rows
                    ' are read.
                    strSQL &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")

                End If

                ' Initialize the SqlCommand using the SELECT statement
                ' and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Store tabular data returned from SqlCommand's
                        ' SELECT query to typed DataTable.
                        Using dtData As New clsDbProductCategory.clsDtProductCategory()
                            ' The caller's parameters now sit in this command's collection. A
                            ' SqlParameter can belong to only one collection, so passing the same
                            ' objects to a second call throws, and that error comes back wrapped
                            ' below. Fill opens a closed connection and closes it again
                            ' afterwards, and it leaves an open connection open. If the connection
                            ' has a pending transaction, that transaction must be the one passed
                            ' in.
                            adpData.Fill(dtData)
                            ' When no row matches, drData stays Nothing. When several rows match,
                            ' only the first is returned, and without an ORDER BY the first row is
                            ' not fixed.
                            If (dtData.Rows.Count > 0) Then
                                ' Return first DataRow to the caller
                                drData = dtData.Rows(0)
                            End If

                        End Using

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                ' Rethrown unchanged so that a thread abort is not turned into an
                ' ApplicationException by the handler below.
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataRow: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataRow (or Nothing) to the caller
            Return drData

        End Function 'GetDataRowLike              

        ' Returns instance of the strongly typed DataRow from 
        ' table "ProductCategory" using the primary key value
        Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal lngfldProductCategoryID As Long) As clsDbProductCategory.clsDrProductCategory
            ' Returns Nothing when no row has this ID. A Long argument gives a bigint parameter.
            Dim drData As clsDbProductCategory.clsDrProductCategory = Nothing

            Try
                Dim strSQL As String

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

                ' Initialize the SqlCommand using the SELECT statement
                ' and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Store tabular data returned from SqlCommand's
                        ' SELECT query to typed DataTable.
                        Using dtData As New clsDbProductCategory.clsDtProductCategory()
                            adpData.Fill(dtData)
                            ' If more than one row had this ID, only the first would be returned.
                            If (dtData.Rows.Count > 0) Then
                                ' Return first DataRow to the caller
                                drData = dtData.Rows(0)
                            End If

                        End Using

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                ' Rethrown unchanged so that a thread abort is not turned into an
                ' ApplicationException by the handler below.
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataRow: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataRow (or Nothing) to the caller
            Return drData

        End Function 'GetDataRow

#End Region

#Region "GetDataTable Methods"

        ' Returns instance of populated, strongly typed DataTable from 
        ' table "ProductCategory" using the SqlConnection and 
        ' SqlTransaction passed in along with a SqlCommand and a SqlDataAdapter.
        Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductCategory.clsDtProductCategory
            ' dtData is assigned only inside the Using, and every error path throws. The caller
            ' therefore never gets Nothing from this method: an empty table means no rows.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Initialize the SqlCommand using the connection and transaction passed in
                ' and the SELECT statement constructed above
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Initialize a DataAdapter and fill our DataTable using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        ' Reads every row of the table, unfiltered and unsorted. The table is not
                        ' disposed here, so it passes to the caller.
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return the populated, strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTable()
        
        ' Returns instance of populated, strongly typed DataTable from 
        ' table "ProductCategory" sorted by the ORDER BY clause passed in,
        ' using the SqlConnection and SqlTransaction passed in.
        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbProductCategory.clsDtProductCategory
            ' ValidateOrderBy runs while the statement is being built, inside the Try. A rejected
            ' clause therefore fails before any command exists and arrives as an
            ' ApplicationException.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

                ' Initialize the SqlCommand using the connection and transaction passed in
                ' and the SELECT statement constructed above
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Initialize a DataAdapter and fill our DataTable using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        ' Rows come back in the order the ORDER BY sets. An empty table means no
                        ' rows.
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return the populated, strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTableSort()

        ' Returns a strongly typed DataTable filtered on field values.
        Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductCategory.clsDtProductCategory
            ' Unlike the Like overloads, every value here is compared with "=", strings included,
            ' so % and _ in a string value are not wildcards.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String
                Dim param As SqlParameter
                Dim lstWhereClauses As New List(Of String)

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Add a WHERE clause for each parameter passed to this method
                For Each param In aspParams
                    ' The '@' check runs for every parameter before the command is built. The name
                    ' with '@' trimmed becomes the bracketed column name.
                    If (Not param.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' For example, "@ProductID" with value 5 gives "[ProductID] = @ProductID".
                    lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                Next

                ' Finally, join all of the WHERE clauses (if there are any)
                ' and append to the Transact-SQL SELECT statement
                If (lstWhereClauses.Count > 0) Then
                    ' Joined with AND. With no parameters there is no WHERE, and all rows are
                    ' read.
                    strSQL &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
                End If

                ' Initialize a new SqlCommand using the SELECT statement
                ' constructed above and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Store tabular data returned from SqlCommand's
                        ' SELECT query to typed DataTable.
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        ' The passed parameters are now held by this command's collection, so a
                        ' later call needs new SqlParameter objects.
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTable
        
        ' Returns a strongly typed DataTable filtered on field values,
        ' sorted by the ORDER BY clause passed in.
        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductCategory.clsDtProductCategory
            ' Filters with "=" for every value type, then sorts. An empty ParamArray gives every
            ' row, sorted.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String
                Dim param As SqlParameter
                Dim lstWhereClauses As New List(Of String)

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Add a WHERE clause for each parameter passed to this method
                For Each param In aspParams
                    ' The '@' check runs for every parameter before the command is built. The name
                    ' with '@' trimmed becomes the bracketed column name.
                    If (Not param.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                Next

                ' Finally, join all of the WHERE clauses (if there are any)
                ' and append to the Transact-SQL SELECT statement
                If (lstWhereClauses.Count > 0) Then
                    ' The WHERE has to be appended before the ORDER BY below, because T-SQL
                    ' accepts them only in that order.
                    strSQL &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
                End If

                ' Add the ORDER BY clause
                strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

                ' Initialize a new SqlCommand using the SELECT statement
                ' constructed above and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Store tabular data returned from SqlCommand's
                        ' SELECT query to typed DataTable.
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        ' The passed parameters are now held by this command's collection, so a
                        ' later call needs new SqlParameter objects.
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTableSort

        ' Returns a strongly typed DataTable filtered on field values
        ' using SQL LIKE in WHERE clauses
        Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductCategory.clsDtProductCategory
            ' Returns an empty table, not Nothing, when nothing matches.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String
                Dim param As SqlParameter
                Dim lstWhereClauses As New List(Of String)

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Add a WHERE clause for each parameter passed to this method
                For Each param In aspParams
                    If (Not param.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If

                    ' Only String values get LIKE, with wildcards taken from the value. Every
                    ' other type gets "=".
                    If (TypeOf param.Value Is String) Then
                        lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & param.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                    End If
                Next

                ' Finally, join all of the WHERE clauses (if there are any)
                ' and append to the Transact-SQL SELECT statement
                If (lstWhereClauses.Count > 0) Then
                    ' Joined with AND, so every filter must hold for a row to be returned.
                    strSQL &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
                End If

                ' Initialize a new SqlCommand using the SELECT statement
                ' constructed above and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Store tabular data returned from SqlCommand's
                        ' SELECT query to typed DataTable.
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        ' The passed parameters are now held by this command's collection, so a
                        ' later call needs new SqlParameter objects.
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTableLike     
        
        ' Returns a strongly typed DataTable filtered on field values
        ' using SQL LIKE in WHERE clauses, sorted by the ORDER BY clause passed in
        Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductCategory.clsDtProductCategory
            ' Combines the LIKE filtering of GetDataTableLike with a checked ORDER BY.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String
                Dim param As SqlParameter
                Dim lstWhereClauses As New List(Of String)

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Add a WHERE clause for each parameter passed to this method
                For Each param In aspParams
                    If (Not param.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If

                    ' Only String values get LIKE, with wildcards taken from the value. Every
                    ' other type gets "=".
                    If (TypeOf param.Value Is String) Then
                        lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] LIKE " & param.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                    End If
                Next

                ' Finally, join all of the WHERE clauses (if there are any)
                ' and append to the Transact-SQL SELECT statement
                If (lstWhereClauses.Count > 0) Then
                    ' The WHERE has to be appended before the ORDER BY below, because T-SQL
                    ' accepts them only in that order.
                    strSQL &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
                End If

                ' Add the ORDER BY clause
                strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

                ' Initialize a new SqlCommand using the SELECT statement
                ' constructed above and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Store tabular data returned from SqlCommand's
                        ' SELECT query to typed DataTable.
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        ' The passed parameters are now held by this command's collection, so a
                        ' later call needs new SqlParameter objects.
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTableLikeSort

        ' Returns a strongly typed DataTable from table "ProductCategory"
        ' filtered on the primary key value
        Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal lngfldProductCategoryID As Long) As clsDbProductCategory.clsDtProductCategory
            ' Returns an empty table, not Nothing, when no row has this ID. A Long argument gives
            ' a bigint parameter.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID"

                ' Initialize the SqlCommand using the SELECT statement
                ' and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                    ' Initialize a DataAdapter and fill our DataTable using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTable

        ' Returns a strongly typed DataTable from table "ProductCategory"
        ' filtered on the primary key value, sorted by the ORDER BY clause passed in
        Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal lngfldProductCategoryID As Long) As clsDbProductCategory.clsDtProductCategory
            ' The ID filter sits in the fixed text before the ORDER BY, so the clause passed in
            ' only orders the rows that have this ID.
            Dim dtData As clsDbProductCategory.clsDtProductCategory

            Try
                Dim strSQL As String

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory] WHERE [fldProductCategoryID] = @fldProductCategoryID" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

                ' Initialize the SqlCommand using the SELECT statement
                ' and the SqlConnection passed in.
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddWithValue("@fldProductCategoryID", lngfldProductCategoryID)

                    ' Initialize a DataAdapter and fill our DataTable using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)
                        dtData = New clsDbProductCategory.clsDtProductCategory()
                        ' An empty table means no row has this ID.
                        adpData.Fill(dtData)

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataTable: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return a strongly typed DataTable to the caller
            Return dtData

        End Function 'GetDataTableSort

#End Region

#Region "GetDataSet Methods"

        ' Overload #1 returns an instance of a populated, strongly typed DataSet 
        ' containing records from table "ProductCategory", using the SqlConnection 
        ' and SqlTransaction passed in along with a SqlCommand and a SqlDataAdapter.
        Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductCategory
            ' The rows go into the DataSet table named "ProductCategory". An empty table means the
            ' database table has no rows.
            Dim dsData As clsDsProductCategory

            Try
                Dim strSQL As String

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Initialize the SqlCommand using the SqlConnection and the SELECT 
                ' Transact-SQL statement passed in
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Instantiate a new DataSet
                        dsData = New clsDsProductCategory()

                        ' SqlDataAdapter will name the default table "Table". We map
                        ' it to the name expect by typDataSet.
                        adpData.Fill(dsData, "ProductCategory")

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                ' Rethrown unchanged so that a thread abort is not turned into an
                ' ApplicationException by the handler below.
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return the populated, strongly typed DataSet to the caller
            Return dsData

        End Function 'GetDataSet()
        
        ' Overload #1 returns an instance of a populated, strongly typed DataSet 
        ' containing records from table "ProductCategory", sorted by the ORDER BY
        ' clause passed in, using the SqlConnection and SqlTransaction passed in.
        Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductCategory
            ' Reads every row, sorted by the checked clause. A rejected clause fails inside the
            ' Try before the DataSet is created.
            Dim dsData As clsDsProductCategory

            Try
                Dim strSQL As String

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]" & _
                    " ORDER BY " & ValidateOrderBy(strOrderBy)

                ' Initialize the SqlCommand using the SqlConnection and the SELECT 
                ' Transact-SQL statement passed in
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)

                        ' Instantiate a new DataSet
                        dsData = New clsDsProductCategory()

                        ' SqlDataAdapter will name the default table "Table". We map
                        ' it to the name expect by typDataSet.
                        adpData.Fill(dsData, "ProductCategory")

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return the populated, strongly typed DataSet to the caller
            Return dsData

        End Function 'GetDataSetSort()

        ' Overload #2 returns an instance of a populated, strongly typed DataSet 
        ' containing filtered records from table "ProductCategory", using the 
        ' SqlConnection and SqlTransaction passed in.
        Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory
            ' Every value, strings included, is compared with "=". The DataSet is always returned
            ' populated or not at all, never as Nothing.
            Dim dsData As clsDsProductCategory

            Try
                Dim strSQL As String
                Dim param As SqlParameter
                Dim lstWhereClauses As New List(Of String)

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Add a WHERE clause for each parameter passed to this method
                For Each param In aspParams
                    ' The '@' check runs for every parameter before the command is built. The name
                    ' with '@' trimmed becomes the bracketed column name.
                    If (Not param.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                Next

                ' Finally, join all of the WHERE clauses (if there are any)
                ' and append to the Transact-SQL SELECT statement
                If (lstWhereClauses.Count > 0) Then
                    ' Joined with AND. With no parameters there is no WHERE, and all rows are
                    ' read.
                    strSQL &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
                End If

                ' Initialize the SqlCommand using the SqlConnection and the SELECT 
                ' Transact-SQL statement passed in
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)
                        ' Instantiate a new DataSet
                        dsData = New clsDsProductCategory()

                        ' SqlDataAdapter will name the default table "Table".
                        ' We map it to the name expect by typDataSet.
                        adpData.Fill(dsData, "ProductCategory")

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return the populated, strongly typed DataSet to the caller
            Return dsData

        End Function 'GetDataSet()
        
        ' Overload #2 returns an instance of a populated, strongly typed DataSet 
        ' containing filtered records from table "ProductCategory", sorted by the
        ' ORDER BY clause passed in, using the SqlConnection and SqlTransaction passed in.
        Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductCategory
            ' Filters with "=" and then sorts. Both the '@' check and the ORDER BY check run
            ' before the command is created.
            Dim dsData As clsDsProductCategory

            Try
                Dim strSQL As String
                Dim param As SqlParameter
                Dim lstWhereClauses As New List(Of String)

                ' Initialize the Transact-SQL SELECT statement
                strSQL = "SELECT " & _
                    "[fldProductCategoryID], " & _
                    "[fldProductCategoryDescription], " & _
                    "[fldProductCategoryActive], " & _
                    "[ProductCategoryForeColor], " & _
                    "[ProductCategoryBackColor], " & _
                    "[ProductCategorySortOrder], " & _
                    "[ProductCategoryDescription], " & _
                    "[ProductID], " & _
                    "[ProductCategoryActive]" & _
                    " FROM [ProductCategory]"

                ' Add a WHERE clause for each parameter passed to this method
                For Each param In aspParams
                    ' The '@' check runs for every parameter before the command is built. The name
                    ' with '@' trimmed becomes the bracketed column name.
                    If (Not param.ParameterName.StartsWith("@")) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    lstWhereClauses.Add("[" & param.ParameterName.Trim("@") & "] = " & param.ParameterName)
                Next

                ' Finally, join all of the WHERE clauses (if there are any)
                ' and append to the Transact-SQL SELECT statement
                If (lstWhereClauses.Count > 0) Then
                    ' The WHERE has to be appended before the ORDER BY below, because T-SQL
                    ' accepts them only in that order.
                    strSQL &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
                End If

                ' Add the ORDER BY clause
                strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

                ' Initialize the SqlCommand using the SqlConnection and the SELECT 
                ' Transact-SQL statement passed in
                Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                    ' Assign a 30-second timeout
                    cmdSelect.CommandTimeout = 30

                    ' Add parameters to SqlCommand
                    cmdSelect.Parameters.AddRange(aspParams)

                    ' Initialize a SqlDataAdapter using the SqlCommand
                    Using adpData As New SqlDataAdapter(cmdSelect)
                        ' Instantiate a new DataSet
                        dsData = New clsDsProductCategory()

                        ' SqlDataAdapter will name the default table "Table".
                        ' We map it to the name expect by typDataSet.
                        adpData.Fill(dsData, "ProductCategory")

                    End Using
                End Using
            Catch ex As Threading.ThreadAbortException
                Throw

            Catch ex As Exception
                ' Return an ApplicationException with a descriptive error
                ' message to the caller
                Throw New ApplicationException("clsDbProductCategory.GetDataSet: " & _
                    "Error retrieving data from table ""ProductCategory"": " & _
                    ex.Message, ex)

            End Try

            ' Return the populated, strongly typed DataSet to the caller
            Return dsData

        End Function 'GetDataSetSort()

#End Region

#Region "Helper Methods"

        ' Checks that an ORDER BY clause only names columns of table
        ' "ProductCategory", each with an optional ASC or DESC direction,
        ' and returns the clause unchanged
        Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
            ' These are the nine columns that every SELECT in this class reads, in the same order.
            Dim astrColumns() As String = {"fldProductCategoryID", "fldProductCategoryDescription", _
                "fldProductCategoryActive", "ProductCategoryForeColor", "ProductCategoryBackColor", _
                "ProductCategorySortOrder", "ProductCategoryDescription", "ProductID", "ProductCategoryActive"}

            ' An empty clause would leave a bare " ORDER BY " at the end of the statement. Every
            ' exception thrown here is raised inside a caller's Try block, so it reaches the
            ' caller wrapped in that caller's ApplicationException, with this text after the
            ' prefix.
            If (strOrderBy Is Nothing OrElse strOrderBy.Trim() = "") Then
                Throw New ApplicationException("ORDER BY clause is empty.")
            End If

            ' Each comma-separated part must be a single column with an optional direction. The
            ' first part that breaks this rule stops the whole clause.
            For Each strPart As String In strOrderBy.Split(","c)
                ' Spaces and tabs both separate words, and a run of them counts once, so
                ' "ProductID" followed by two tabs and "DESC" gives two words. "ProductID DESC
                ' NULLS" gives three words and is rejected. An empty part, such as the one after a
                ' trailing comma in "ProductID,", gives zero words and is also rejected.
                Dim astrWords() As String = strPart.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If (astrWords.Length < 1 OrElse astrWords.Length > 2) Then
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
                End If

                ' Only for this comparison, leading '[' and trailing ']' are removed, so
                ' "[ProductCategorySortOrder] DESC" is checked as "ProductCategorySortOrder". The
                ' clause returned to the caller keeps the brackets as written.
                Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
                ' The match ignores case, so "productid asc" passes. The list has to stay in step
                ' with the SELECT lists below, or sorting by a newly selected column is rejected.
                If (Not astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase)) Then
                    Throw New ApplicationException("Invalid ORDER BY column: " & astrWords(0))
                End If

                ' The direction is matched without regard to case, so "desc" is accepted. Any
                ' other second word throws.
                If (astrWords.Length = 2 AndAlso _
                        Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                             String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                    Throw New ApplicationException("Invalid ORDER BY direction: " & astrWords(1))
                End If
            Next

            ' The SQL text gets the string exactly as passed, not one rebuilt from the checked
            ' parts. It is returned only after every part has passed.
            Return strOrderBy

        End Function 'ValidateOrderBy

#End Region

#End Region

End Class
