Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductSuppliers


#Region " Methods - Get/Retrieve Records (Where Like)"

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve records from the database in a <see cref="clsDsProductSuppliers"/> dataset.
    ''' </summary>
    ''' 
    ''' <param name="aspParams">The <see cref="SqlParameter"/> expression(s) that define the result set.</param>
    ''' 
    ''' <returns>A <see cref="clsDsProductSuppliers"/> dataset.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim strSql As String
            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            ' The caller's SqlParameter objects are added to the command as they are. An
            ' SqlParameter can belong to only one command's collection, so the same instances
            ' cannot be passed to a second call and new ones are needed each time.
            For Each scParameter In aspParams
                ' Trim below strips every '@' from both ends, and the bare name becomes the
                ' column. Without the leading '@', the clause would read "[fldProductCode] =
                ' fldProductCode", which compares the column with itself instead of with the bound
                ' value. This check runs inside the Try, so the caller receives it wrapped in a
                ' second ApplicationException.
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                If TypeOf scParameter.Value Is String Then
                    ' The parameter name without its '@' is used as the column name, so
                    ' "@fldSupplierCode" filters [fldSupplierCode], and a name that is not a
                    ' column fails at the server. LIKE is used only when the value is a String,
                    ' and no wildcards are added. The caller must put "%" or "_" into the value.
                    ' Without them only whole-value matches are found, and any "%", "_" or "["
                    ' already in the value still acts as a pattern.
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParameter.ParameterName)
                Else
                    ' Every value that is not a String gets "=". This includes Nothing and
                    ' DBNull.Value, and under SQL Server's default ANSI_NULLS setting "= NULL"
                    ' matches no row.
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter
        
            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. With no
                ' parameters there is no WHERE, and the whole table is returned.
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create a connection to the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()
                ' Create an SqlCommand object for this SQL call
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 30
                    ' Bind the parameters
                    scCommand.Parameters.AddRange(aspParams)
                    ' Load the data
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' This method opens and closes its own connection from
                        ' modGlobals.Connection.PcsConnectionString. The other methods use the
                        ' caller's connection instead, and Fill leaves that connection open or
                        ' closed as it found it.
                        GetRecordLike = New clsDsProductSuppliers
                        ' Rows go into the data set's table named "ProductSuppliers". If the data
                        ' set holds no table of that name, Fill adds a new plain table instead.
                        daAdapter.Fill(GetRecordLike, "ProductSuppliers")
                    End Using
                End Using
                ' Close the connection
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown as is, so the general handler
            ' below does not wrap it.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so the
            ' SqlException details stay reachable to the caller.
            Throw New System.ApplicationException("clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Methods - Get DataRow"

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the first record of the table as a <see cref="clsDrProductSuppliers"/> row.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' 
    ''' <returns>A <see cref="clsDrProductSuppliers"/> row, or Nothing if no record was found.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProductSuppliers
        ' With no rows, Nothing is returned rather than an exception.
        GetDataRow = Nothing
        Try
            ' This takes no filter, so it reads the whole table only to keep one row.
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Fill matches result columns to the typed table's columns by name, so the
                    ' SELECT list and the table's column names must stay in step.
                    Using dtTable As New clsDtProductSuppliers
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is returned, and the query has no ORDER BY. When
                            ' the table holds several rows, the server decides which one comes
                            ' first, and that can change between calls.
                            GetDataRow = CType(dtTable.Rows(0), clsDrProductSuppliers)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the first matching record as a <see cref="clsDrProductSuppliers"/> row.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/> expression(s) that define the result set.</param>
    ''' 
    ''' <returns>A <see cref="clsDrProductSuppliers"/> row, or Nothing if no record was found.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductSuppliers
        GetDataRow = Nothing
        Try
            Dim strSql As String
            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' Unlike the Like variants, every value, strings included, is compared with "=".
                ' The column-name and NULL rules are the same as in GetRecordLike.
                lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
            Next scParameter

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProductSuppliers
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' With several matching rows, only the first is returned, in no set
                            ' order.
                            GetDataRow = CType(dtTable.Rows(0), clsDrProductSuppliers)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the first matching record as a <see cref="clsDrProductSuppliers"/> row,
    ''' comparing string values with LIKE.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/> expression(s) that define the result set.</param>
    ''' 
    ''' <returns>A <see cref="clsDrProductSuppliers"/> row, or Nothing if no record was found.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductSuppliers
        GetDataRowLike = Nothing
        Try
            Dim strSql As String
            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' This follows the same rule as GetRecordLike: String values use LIKE with
                ' wildcards supplied by the caller, and all other values use "=".
                If TypeOf scParameter.Value Is String Then
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParameter.ParameterName)
                Else
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProductSuppliers
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrProductSuppliers)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the record with the given identifier as a <see cref="clsDrProductSuppliers"/> row.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="guidProductSuppliersID">The identifier of the record.</param>
    ''' 
    ''' <returns>A <see cref="clsDrProductSuppliers"/> row, or Nothing if no record was found.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidProductSuppliersID As Guid) As clsDrProductSuppliers
        GetDataRow = Nothing
        Try
            ' The identifier is bound as a parameter, not written into the text. AddWithValue
            ' gives it the UniqueIdentifier type from the Guid.
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtProductSuppliers
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Nothing is returned when no row has this identifier.
                            GetDataRow = CType(dtTable.Rows(0), clsDrProductSuppliers)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataRow: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Methods - Get DataTable"

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all records in a <see cref="clsDtProductSuppliers"/> table.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProductSuppliers
        Try
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' When nothing matches, the result is an empty table, not Nothing.
                    GetDataTable = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all records in a sorted <see cref="clsDtProductSuppliers"/> table.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProductSuppliers
        Try
            ' CheckOrderBy runs while the SQL is built, inside the Try. A rejected expression
            ' therefore reaches the caller as an ApplicationException wrapping the
            ' ArgumentException.
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve matching records in a <see cref="clsDtProductSuppliers"/> table.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/> expression(s) that define the result set.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim strSql As String
            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' This is exact matching only. Names become columns as in GetRecordLike, and all
                ' parameters must match.
                lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
            Next scParameter

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve matching records in a sorted <see cref="clsDtProductSuppliers"/> table.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/> expression(s) that define the result set.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim strSql As String
            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' Values are compared with "=" even when they are strings.
                lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
            Next scParameter

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause in SQL, so it is appended only after the
            ' filter is complete.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve matching records in a <see cref="clsDtProductSuppliers"/> table,
    ''' comparing string values with LIKE.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/> expression(s) that define the result set.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim strSql As String
            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' String values use LIKE and take their wildcards from the caller, while other
                ' values use "=".
                If TypeOf scParameter.Value Is String Then
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParameter.ParameterName)
                Else
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve matching records in a sorted <see cref="clsDtProductSuppliers"/> table,
    ''' comparing string values with LIKE.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/> expression(s) that define the result set.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSuppliers
        Try
            Dim strSql As String
            Dim scParameter As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                End If
                ' This follows the same comparison rule as GetDataTableLike, with the sort added
                ' after the filter.
                If TypeOf scParameter.Value Is String Then
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParameter.ParameterName)
                Else
                    lstWhere.Add("[" & scParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' The sort goes after the WHERE clause, and CheckOrderBy vets it first.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddRange(aspParams)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the record with the given identifier in a <see cref="clsDtProductSuppliers"/> table.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="guidProductSuppliersID">The identifier of the record.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidProductSuppliersID As Guid) As clsDtProductSuppliers
        Try
            ' This returns a table even for a single identifier; it is empty when the identifier
            ' does not exist.
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve the record with the given identifier in a sorted <see cref="clsDtProductSuppliers"/> table.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' <param name="guidProductSuppliersID">The identifier of the record.</param>
    ''' 
    ''' <returns>A <see cref="clsDtProductSuppliers"/> table.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidProductSuppliersID As Guid) As clsDtProductSuppliers
        Try
            ' The sort expression is vetted and appended after the identifier filter.
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Bind the parameters
                scCommand.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductSuppliers
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataTable: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Methods - Get DataSet"

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all records in a <see cref="clsDsProductSuppliers"/> dataset.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' 
    ''' <returns>A <see cref="clsDsProductSuppliers"/> dataset.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProductSuppliers
        Try
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsProductSuppliers
                    ' The table name decides which table of the data set receives the rows, as in
                    ' GetRecordLike.
                    daAdapter.Fill(GetDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve all records in a sorted <see cref="clsDsProductSuppliers"/> dataset.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <param name="scConnection">An open connection to the database.</param>
    ''' 
    ''' <returns>A <see cref="clsDsProductSuppliers"/> dataset.</returns>
    ''' ---------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsProductSuppliers
        Try
            ' The sort expression is checked before it is joined to the text, for example
            ' "[ProductSuppliersOrder] ASC".
            Dim strSql As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], [ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create an SqlCommand object for this SQL call
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 30
                ' Load the data
                Using daAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsProductSuppliers
                    daAdapter.Fill(GetDataSetSort, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductSuppliers.GetDataSet: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Methods - Helpers"

#End Region

End Class
