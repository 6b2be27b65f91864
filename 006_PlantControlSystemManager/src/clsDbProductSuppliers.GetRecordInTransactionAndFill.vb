Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbProductSuppliers

#Region "Methods - Get Data: by parameters"

#Region "Methods - Get Data: by parameter like"

    ''' <summary>
    ''' Gets records Like using the parameters listed.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <param name="stTransaction">SQL Transaction.</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <returns>DataSet with the selected data.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSuppliers
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            ' Each parameter name without its '@' is used as the column name, so it must match
            ' a column of ProductSuppliers exactly. For example, "@fldSupplierCode" becomes
            ' "[fldSupplierCode] LIKE @fldSupplierCode".
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller gets it wrapped again by
                    ' the general catch below. This message then appears inside the outer one.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values get LIKE. Guid, Boolean, numeric, DBNull and Nothing
                ' values get "=". A string with no % or _ acts as an exact match, so the
                ' caller puts any wildcards in the value, such as "AB%".
                If TypeOf spParam.Value Is String Then
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE and every row comes back. Several
            ' parameters are always combined with AND, never OR.
            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            ' stTransaction may be Nothing. If the connection has a pending local transaction,
            ' it must be that transaction or the command is refused.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection at a time. Pass
                ' new parameter objects on each call rather than objects already given to
                ' another command.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Fill opens the connection if it is closed and closes it again afterwards. An
                ' already open connection is left open for the caller.
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    GetRecordLike = New clsDsProductSuppliers
                    ' Each call returns a new dataset, and the rows land in its
                    ' "ProductSuppliers" table. If Fill throws, nothing is returned and the
                    ' caller gets the wrapped exception.
                    daAdapter.Fill(GetRecordLike, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so it is not wrapped in an ApplicationException
            ' like other errors.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, with the original message appended and the
            ' original exception kept as InnerException.
            Throw New ApplicationException("clsDbProductSuppliers.GetRecord: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Method - Fill: all parameters"

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        ' This method opens its own connection from Connection.PcsConnectionString and owns it
        ' for the whole call. The Using block disposes it even if the query throws, so the
        ' Close below only runs on success.
        Try
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' The timeout is 30 seconds. A query that runs longer raises a
                    ' SqlException, which reaches the caller wrapped in the
                    ' ApplicationException below.
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Rows are appended to an existing "ProductSuppliers" table, or a new
                        ' table is created. If that table has a primary key, rows with
                        ' matching keys are refreshed instead of duplicated; otherwise
                        ' repeated fills add duplicate rows.
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified, adds the sort fields specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="strOrderBy">Sort fields.</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
        Try
            ' strOrderBy is inserted verbatim after ORDER BY, so it must be a valid column
            ' list such as "[ProductSuppliersOrder], [fldSupplierCode] DESC".
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here, including a bad sort list, arrive as an ApplicationException that
            ' wraps the SqlException.
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload filters by exact match only: every parameter, strings included, is
        ' compared with "=". A % in a value is matched literally.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                ' The '@' must be present because the same name is both the placeholder in the
                ' SQL and, once trimmed, the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes every leading and trailing '@', so "@fldProductCode" becomes
                ' "[fldProductCode] = @fldProductCode".
                astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' An empty ParamArray leaves out the WHERE, so this returns the same rows as Fill
            ' with no parameters.
            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameters are added after the SQL is built, so each placeholder in
                    ' the WHERE text has a matching value in the command.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified, adds the sort fields specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <param name="strOrderBy">Sort fields.</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This combines the exact-match filters with a caller-supplied sort list.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every value is compared with "=" here, whatever its type. The column name
                ' comes from the parameter name, as in Fill.
                astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause, so it is appended only once the
            ' filters have been joined.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Method - Fill Like: all parameters"

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Same as Fill with parameters, except that String values are matched with LIKE.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values switch to LIKE. A Guid or a Boolean flag such as
                ' ProductSuppliersIsActive still uses "=".
                If TypeOf spParam.Value Is String Then
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Filters are joined with AND, so a row must match every pattern and every exact
            ' value.
            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified, adds the sort fields specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <param name="strOrderBy">Sort fields.</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This combines the LIKE filters with a caller-supplied sort list. The WHERE clause is
        ' built first and ORDER BY is added last.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE and all others get "=", as in FillLike.
                If TypeOf spParam.Value Is String Then
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            ' The sort list goes after the WHERE clause and is used verbatim, so it must be a
            ' valid ORDER BY list for this table.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

#Region "Methods - Get Data: by primary key"

    ''' <summary>
    ''' Fills the dataset passed using the primary key.
    ''' </summary>
    ''' <param name="dsDataSet">Receives the selected data.</param>
    ''' <param name="guidProductSuppliersID">Value for the primary key used as search criteria.</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal guidProductSuppliersID As System.Guid)
        ' Looks up one link by its primary key, so at most one row is added to the table.
        Try
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " & _
                "FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers uniqueidentifier from the Guid, which matches the
                    ' type of the key column compared here.
                    cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' If no row has this key, no rows are added and no error is raised. An
                        ' existing "ProductSuppliers" table keeps its current rows.
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed using the primary key and adds the sort fields specified.
    ''' </summary>
    ''' <param name="dsDataSet">Receives the selected data.</param>
    ''' <param name="strOrderBy">Sort fields.</param>
    ''' <param name="guidProductSuppliersID">Value for the primary key used as search criteria.</param>
    ''' <remarks>
    ''' Open the database connection, perform the query, adds the resulting rows
    ''' to the table supplied in the dsDataSet parameter, then closes the database connection.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal guidProductSuppliersID As System.Guid)
        ' The sort list is accepted for symmetry with the other FillSort overloads, but it is
        ' still appended verbatim and must be valid SQL.
        Try
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " & _
                "FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "ProductSuppliers")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Methods - Get Data: by passing a connection"

#Region "Methods - Get Data: by passing a connection and by parameters"

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <remarks>
    ''' Perform the query and adds the resulting rows to the table supplied in the dsDataSet parameter.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                            ByVal scConnection As SqlConnection)
        ' This overload uses the caller's connection and never opens, closes or disposes it;
        ' ownership stays with the caller.
        Try
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            ' No transaction is assigned, so this cannot run on a connection with a pending
            ' local transaction. GetRecordLike accepts one for that case.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Fill opens a closed connection only for the duration of the query, and
                    ' leaves an already open one open.
                    daAdapter.Fill(dsDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified, adds the sort fields specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="strOrderBy">Sort fields.</param>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <remarks>
    ''' Perform the query and adds the resulting rows to the table supplied in the dsDataSet parameter.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection)
        ' The caller's connection is used as given, and strOrderBy is appended verbatim after
        ' ORDER BY.
        Try
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <remarks>
    ''' Perform the query and adds the resulting rows to the table supplied in the dsDataSet parameter.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ByVal ParamArray aspParams() As SqlParameter)
        ' This is exact-match filtering on the caller's connection. The connection is not
        ' opened or closed here, beyond what Fill does for a closed one.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every value is compared with "="; the column name is the parameter name
                ' without its '@'.
                astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' These parameter objects now belong to this command. Give a new set to the
                ' next call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified, adds the sort fields specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="strOrderBy">Sort fields.</param>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <remarks>
    ''' Perform the query and adds the resulting rows to the table supplied in the dsDataSet parameter.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter)
        ' This combines exact-match filters and a sort list on the caller's connection.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            ' This is appended after the WHERE clause, which SQL requires for ORDER BY.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Methods - Get Data: by passing a connection and by parameters with 'like' search"

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <remarks>
    ''' Perform the query and adds the resulting rows to the table supplied in the dsDataSet parameter.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
                                ByVal scConnection As SqlConnection, _
                                ByVal ParamArray aspParams() As SqlParameter)
        ' This is the LIKE variant on the caller's connection, with no transaction assigned to
        ' the command.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE, so the caller supplies the wildcards. Other types
                ' get "=".
                If TypeOf spParam.Value Is String Then
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the dataset passed from the custom ProductSuppliers view using the parameters specified, adds the sort fields specified.
    ''' </summary>
    ''' <param name="dsDataSet">Any dataset that contains a table called ProductSuppliers (or no tables at all).</param>
    ''' <param name="strOrderBy">Sort fields.</param>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <param name="aspParams">Array of SqlParameter.</param>
    ''' <remarks>
    ''' Perform the query and adds the resulting rows to the table supplied in the dsDataSet parameter.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter)
        ' This combines LIKE filters and a sort list on the caller's connection.
        Try
            Dim astrWhereStatements As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] FROM [ProductSuppliers]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE and all others get "=", as in FillLike.
                If TypeOf spParam.Value Is String Then
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhereStatements.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhereStatements.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhereStatements.ToArray, " AND ")
            End If

            ' The sort list comes after the joined filters and is used verbatim.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Methods - Get Data: by passing a connection and by primary key"

    ''' <summary>
    ''' Fills the dataset passed using the primary key.
    ''' </summary>
    ''' <param name="dsDataSet">Receives the selected data.</param>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <param name="guidProductSuppliersID">Value for the primary key used as search criteria.</param>
    ''' <remarks>
    ''' Perform the query and adds the resulting rows to the table supplied in the dsDataSet parameter.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal guidProductSuppliersID As System.Guid)
        ' This is the primary-key lookup on the caller's connection. At most one row is added,
        ' and the connection's state is left as the caller had it.
        Try
            Dim strSQL As String = "SELECT [ProductSuppliersID], [fldProductCode], [fldSupplierCode], " & _
                "[ProductSuppliersOrder], [ProductSuppliersCode], [ProductSuppliersIsActive] " & _
                "FROM [ProductSuppliers] WHERE [ProductSuppliersID] = @ProductSuppliersID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The Guid is sent as a uniqueidentifier parameter, so the key value is never
                ' placed in the SQL text.
                cmdToExecute.Parameters.AddWithValue("@ProductSuppliersID", guidProductSuppliersID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "ProductSuppliers")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors, including a connection the caller has closed or disposed, arrive wrapped
            ' with the original exception as InnerException.
            Throw New ApplicationException("clsDbProductSuppliers.Fill: Error retrieving data from table ""ProductSuppliers"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

End Class
