Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDiscountType
#Region "Methods - Public - Get"
    ''' <summary>
    ''' Returns rows matching every parameter exactly, sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtDiscountType
        ' Every failing path throws, so the value returned is always a newly filled table, with
        ' zero rows when nothing matches.
        Dim dtDiscountType As clsDtDiscountType 'This returns back the Data Table
        Try
            'Data Table Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                ' The same name serves as both column name and placeholder, so the leading '@' is
                ' required. This throw sits inside the Try, so callers get it wrapped with the
                ' method prefix below, and the original is the InnerException.
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name comes from the parameter name, so each parameter must be named
                ' after a real column. For example "@fldDiscountTypeActive" becomes
                ' "[fldDiscountTypeActive] = @fldDiscountTypeActive". Trim removes '@' from both
                ' ends of the name.
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                ' All conditions are joined with AND, so a row must satisfy every parameter. With
                ' no parameters there is no WHERE, and every row is returned.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            'ADDITION TO THE SORT
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)
            ' If the connection has a pending local transaction, SqlClient requires it to be
            ' passed here, or the Fill fails. Passing Nothing runs the query outside any
            ' transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the Catch below wraps.
                scCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time, so these
                ' objects are tied to this command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtDiscountType = New clsDtDiscountType
                    ' Fill opens a closed connection and closes it again afterwards. An already
                    ' open connection is left open.
                    sdaAdapter.Fill(dtDiscountType)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This is rethrown on its own so an aborted thread surfaces as the abort itself, not
            ' wrapped as a data error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. Its message is also appended, so
            ' callers that only log Message still see the SQL error.
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled datatable
        Return dtDiscountType
    End Function
    
    ''' <summary>
    ''' Returns rows filtered like GetDataTableLikeSort, with no ORDER BY, so the row order is
    ''' whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDtDiscountType
        Dim dtDiscountType As clsDtDiscountType 'This returns back the Data Table
        Try
            'Data Table Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A string
                ' value is used as a LIKE pattern, so % and _ act as wildcards. For example
                ' "Staff%" matches every description starting with "Staff".
                If TypeOf (aspParam.Value) Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' DBNull.Value is not a String, so it takes this branch. Under default ANSI
                    ' null handling "= NULL" matches no row.
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtDiscountType = New clsDtDiscountType
                    sdaAdapter.Fill(dtDiscountType)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled datatable
        Return dtDiscountType
    End Function

    'LIKE is used for text parameters, a regular equal sign for all others
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtDiscountType
        ' String parameters become LIKE patterns and all other values use equality, then the
        ' result is sorted by strOrderBy.
        Dim dtDiscountType As clsDtDiscountType 'This returns back the Data Table
        Try
            'Data Table Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            'ADD THE SORT
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtDiscountType = New clsDtDiscountType
                    sdaAdapter.Fill(dtDiscountType)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled datatable
        Return dtDiscountType
    End Function

    ''' <summary>
    ''' Takes Back A Data Table
    ''' </summary>
    ''' 
    ''' <returns></returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal lngfldDiscountTypeID As Long) As clsDtDiscountType
        ' Returns the row whose fldDiscountTypeID equals the given id, or an empty table when
        ' there is none.
        Dim dtDiscountType As clsDtDiscountType 'This returns back the Data Table

        Try
            'Data Table Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]" & _
                        " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                ' A Long value is sent as bigint.
                scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtDiscountType = New clsDtDiscountType
                    sdaAdapter.Fill(dtDiscountType)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled datatable
        Return dtDiscountType
    End Function

    ''' <summary>
    ''' Takes Back A Data Table
    ''' </summary>
    ''' 
    ''' <returns></returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldDiscountTypeID As Long) As clsDtDiscountType
        ' This is the id lookup with an ORDER BY appended after the WHERE.
        Dim dtDiscountType As clsDtDiscountType 'This returns back the Data Table
        Try
            'Data Table Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]" & _
                        " WHERE [fldDiscountTypeID] = @fldDiscountTypeID ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtDiscountType = New clsDtDiscountType
                    sdaAdapter.Fill(dtDiscountType)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataTable: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled datatable
        Return dtDiscountType
    End Function

    ''' <summary>
    ''' Takes back a dataset
    ''' </summary>
    ''' <returns></returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsDiscountType
        ' Loads the whole DiscountType table with no filter and no sort.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dataset 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    ' Rows go into the dataset table named "DiscountType". If that name does not
                    ' match the typed table, Fill adds a separate table instead.
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dataset
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Loads the whole table, sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDsDiscountType
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dataset 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType] ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dataset
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Takes back a dataset and accepts parameters
    ''' </summary>
    ''' <returns></returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsDiscountType
        ' Loads rows matching every parameter exactly into the dataset.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dataset 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dataset
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Takes back a dataset and accepts parameters
    ''' </summary>
    ''' <returns></returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsDiscountType
        ' This is the exact-match dataset load with strOrderBy appended.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dataset 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' The WHERE clause must already be complete here, because SQL requires ORDER BY to
            ' come after it. The sort text is checked before the command is built, and a rejected
            ' clause is wrapped by the Catch below.
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dataset
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Takes back a dataset and accepts parameters
    ''' </summary>
    ''' <returns></returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsDiscountType
        ' Loads rows into the dataset, using LIKE for string values and equality for all others.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dataset 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dataset
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Takes back a dataset and accepts parameters
    ''' </summary>
    ''' <returns></returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
             ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsDiscountType
        ' This is the LIKE dataset load with strOrderBy appended.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dataset 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dataset
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Takes Back A Data Set
    ''' </summary>
    ''' <returns></returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal lngfldDiscountTypeID As Long) As clsDsDiscountType
        ' Loads the row with the given id into the dataset, or leaves its table empty when none
        ' matches.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dataset 

        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]" & _
                        " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetDataSet: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dataset
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Takes Back Just The One Row
    ''' </summary>
    ''' <returns>Data Set</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal lngfldDiscountTypeID As Long) As clsDsDiscountType
        ' Returns the same result as the id overload of GetDataSet, but errors are labelled
        ' GetRecord.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dsDiscountType 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]" & _
                        " WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dsDiscountType
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Takes Back Just The One Row
    ''' </summary>
    ''' <returns>Data Set</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsDiscountType
        ' Nothing here limits the result to one row. Every row matching all the parameters is
        ' loaded.
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dsDiscountType 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dsDiscountType
        Return dsDiscountType
    End Function

    ''' <summary>
    ''' Uses LIKE for string values and equality for all others, so one call can load many rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter()) As clsDsDiscountType
        Dim dsDiscountType As clsDsDiscountType 'This returns back the dsDiscountType 
        Try
            'dsDiscountType Exposure:
            'This line needs to be changed to fit your SQL Query
            Dim strSQL As String = "SELECT [fldDiscountTypeID], [fldDiscountTypeDescription], [fldDiscountTypeActive], [fldDiscountTypePercentage] FROM [DiscountType]"
            Dim aspParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            For Each aspParam In aspParams
                If aspParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30 'This is SQL Timeout
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsDiscountType = New clsDsDiscountType
                    sdaAdapter.Fill(dsDiscountType, "DiscountType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountType.GetRecord: Error retrieving data from table ""DiscountType"": " & ex.Message, ex)
        End Try
        'Return the filled dsDiscountType
        Return dsDiscountType
    End Function

#End Region

    'Only column names, brackets, commas, periods and sort keywords may be used in a sort clause
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        ' Only column names, each with an optional ASC or DESC, pass, so semicolons, quotes,
        ' parentheses and dashes make the call throw. For example "[fldDiscountTypeDescription]
        ' DESC, fldDiscountTypeID" passes, and "fldDiscountTypeID; SELECT 1" is refused because of
        ' the semicolon.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ApplicationException("Invalid sort clause: " & strOrderBy)
        End If
        Return OrderByTerm(strOrderBy)
    End Function

End Class
