Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

    ' DataSet Get Methods

    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim lstWhere As List(Of String)
        Dim strSqlCommand As String
        'Get the records meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            lstWhere = New List(Of String)
            ' The column list fixes the shape the typed data set expects, so adding a column
            ' here also requires a matching change in the typed data set.
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                ' The leading '@' is required because the same name is used as the SQL
                ' placeholder. This exception is thrown inside the Try, so callers receive it
                ' wrapped by the general catch below.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name doubles as the column name, so "@fldProductCode" becomes
                ' "[fldProductCode] = @fldProductCode". Trim strips every leading and trailing
                ' '@', and the bracketed name must match a real column of
                ' GoodsReceivedDetails.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' With no parameters no WHERE clause is added, so the whole table is returned.
                ' Several parameters are combined with AND, so each one narrows the result.
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command. A
                ' parameter can belong to only one parameter collection, so pass new instances
                ' on each call rather than reusing them.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetDataSet = New clsDsGoodsReceivedDetails
                    ' The rows go into the typed table only when that table is named
                    ' "GoodsReceivedDetails", since no table mapping is set on the adapter.
                    ' Fill opens a closed connection and closes it again, and it leaves an
                    ' already open connection open.
                    sdaAdapter.Fill(GetDataSet, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            ' An abort is rethrown unchanged so it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch exp As Exception
            ' Every other failure, including a timeout or a bad column name, is reported as an
            ' ApplicationException whose inner exception holds the original error.
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' This works like the filtered GetDataSet, and the rows are returned sorted by strOrderBy,
    ''' which is raw SQL sort text.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim lstWhere As List(Of String)
        Dim strSqlCommand As String
        'Get the records meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            lstWhere = New List(Of String)
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The pattern allows only column names, each with an optional ASC or DESC. For
            ' example "[fldProductCode] DESC, fldGoodsReceivedID" passes, while quotes,
            ' semicolons, dashes and parentheses are rejected. A Nothing value skips this
            ' check.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY is appended after the optional WHERE clause because SQL requires that
            ' order.
            If Trim(strOrderBy) <> "" Then strSqlCommand &= " ORDER BY " & strOrderBy
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetDataSetSort = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetDataSetSort, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' This overload filters with LIKE for string values and = for all others. All filters are
    ''' joined with AND.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim lstWhere As List(Of String)
        Dim strSqlCommand As String
        'Get the records meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            lstWhere = New List(Of String)
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only the runtime type of Value decides the operator; the parameter's
                ' SqlDbType is not consulted. String values are matched with LIKE, so the
                ' caller supplies any % or _ wildcards in the value, and a string without
                ' wildcards must match the whole field. Any other value, including DBNull, is
                ' compared with =.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                ' With no parameters every row is returned.
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetDataSetLike = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetDataSetLike, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' This combines the LIKE filtering of GetDataSetLike with the sorting of GetDataSetSort.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim lstWhere As List(Of String)
        Dim strSqlCommand As String
        'Get the records meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            lstWhere = New List(Of String)
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' This validation uses the same pattern as GetDataSetSort and happens only after
            ' the WHERE clause has been built; a rejection is still wrapped by the catch
            ' below.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            If Trim(strOrderBy) <> "" Then strSqlCommand &= " ORDER BY " & strOrderBy
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetDataSetLikeSort = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetDataSetLikeSort, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' This overload fetches rows by the ID and product code pair, and both values must match.
    ''' The result is a data set that holds zero or more rows.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim strSqlCommand As String
        'Get the records meeting the condition specified by the WHERE clause
        Try
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                ' The timeout is 30 seconds; a slower query fails and is wrapped below.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so a Long is sent as
                ' bigint and a String as nvarchar.
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                ' A product code of Nothing leaves the parameter with no value, and SQL Server
                ' then rejects the command as missing a parameter.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetDataSet = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetDataSet, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' This overload filters on the ID and product code pair and sorts by strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim strSqlCommand As String
        'Get the records meeting the condition specified by the WHERE clause
        Try
            ' In the key-based overload the sort text is validated before the command string
            ' is built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode" & If(Trim(strOrderBy) <> "", " ORDER BY " & strOrderBy, "")
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetDataSetSort = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetDataSetSort, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ' DataSet Get Single Methods

    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim strSqlCommand As String
        'Get the record meeting the condition specified by the WHERE clause
        Try
            ' This runs the same query as the key-based GetDataSet. Nothing limits the result
            ' to one row, so the caller checks the row count.
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetRecord = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetRecord, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Despite the name, this returns every row matching the equality filters, in a data set.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim lstWhere As List(Of String)
        Dim strSqlCommand As String
        'Get the record meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            lstWhere = New List(Of String)
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters every row is read.
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetRecord = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetRecord, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Despite the name, this returns every row matching the LIKE and equality filters, in a
    ''' data set.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceivedDetails
        'Retrieve data from the database
        Dim lstWhere As List(Of String)
        Dim strSqlCommand As String
        'Get the record meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            lstWhere = New List(Of String)
            strSqlCommand = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataSet with the records from the database
                    GetRecordLike = New clsDsGoodsReceivedDetails
                    sdaAdapter.Fill(GetRecordLike, "GoodsReceivedDetails")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ' DataRow Get Methods

    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails
        ' The function returns Nothing when the query finds no rows.
        GetDataRow = Nothing
        'Get the records meeting the condition specified by the WHERE clause
        Try
            'Retrieve data from the database
            Dim strSqlCommand As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                ' The transaction is passed to the command because SqlClient will not run a
                ' command on a connection with a pending local transaction unless that
                ' transaction is set. Pass Nothing when no transaction is open.
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataRow with the first record from the DataTable filled by the database
                    Using dtResults As New clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails
                        ' The whole table is read even though only one row is kept. With no
                        ' ORDER BY, the "first" row is whichever row the server returns first.
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            ' Disposing dtResults at End Using does not detach this row, so
                            ' the returned row stays readable along with its columns.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' This returns the first row matching the equality filters as a typed row, read within the
    ''' given transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails
        ' The function returns Nothing when no row matches the filters.
        GetDataRow = Nothing
        'Get the records meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the first row of the whole table is returned.
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataRow with the first record from the DataTable filled by the database
                    Using dtResults As New clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            ' If several rows match, only the first one returned is kept and
                            ' the rest are discarded.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' This returns the first row matching the LIKE and equality filters as a typed row, read
    ''' within the given transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails
        ' The function returns Nothing when no row matches the filters.
        GetDataRowLike = Nothing
        'Get the records meeting the condition specified by the WHERE clause
        Try
            'Build the WHERE clause from the specified parameters
            Dim lstWhere As New List(Of String)
            Dim strSqlCommand As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataSetLike, String values use LIKE and all other values use =.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            'Retrieve the records from the database
            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill a DataRow with the first record from the DataTable filled by the database
                    Using dtResults As New clsDbGoodsReceivedDetails.clsDtGoodsReceivedDetails
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtResults.Rows(0), clsDbGoodsReceivedDetails.clsDrGoodsReceivedDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
        End Try
    End Function

End Class
