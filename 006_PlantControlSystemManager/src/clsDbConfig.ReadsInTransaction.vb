Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbConfig

#Region "Get Items"

#Region "Get Datatable"

    ''' <summary>
    ''' Gets all the records from the database, sorted, as a strongly typed DataTable.
    ''' </summary>
    ''' <returns>clsDtConfig: strongly typed DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtConfig
        ' Returns all rows in the order given by strOrderBy; nothing filters the result.
        Try
            ' strOrderBy is appended as SQL text, not as a parameter, so it must be a complete
            ' ORDER BY list such as "[fldConfigKey] DESC".
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config] ORDER BY " & OrderByTerm(strOrderBy)

            ' stTransaction may be Nothing. When scConnection has a local transaction open,
            ' SqlClient refuses a command that is not enlisted in it, so that transaction must be
            ' passed in.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' In seconds. A timeout raises a SqlException, which the catch below wraps in
                ' ApplicationException with the original kept as InnerException.
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtConfig
                    ' Fill opens scConnection if it is closed and closes it again afterwards, and
                    ' leaves an open connection open. Result columns map to clsDtConfig columns by
                    ' name. No matching rows gives an empty table, never Nothing.
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as it is so a thread abort is not wrapped in ApplicationException by the
            ' next catch. This catch has to stay ahead of the System.Exception one.
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE filter, as a strongly typed DataTable.
    ''' </summary>
    ''' <returns>clsDtConfig: strongly typed DataTable.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtConfig
        ' Exact-match filter. Each parameter becomes "[column] = @column", and the conditions are
        ' joined with AND.
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                ' The "@" check runs before anything is sent to the server. A Nothing entry in the
                ' array fails here on ParameterName and is reported through the
                ' ApplicationException below.
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                ' Each parameter name is also the column name. Trim drops the "@", so
                ' "@fldConfigValue" becomes "[fldConfigValue] = @fldConfigValue". A name that is
                ' not a Config column fails at the server.
                slWhere.Add("[" _
                    & scParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " _
                    & scParam.ParameterName)
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                ' With an empty array the WHERE is skipped and every row in Config is returned.
                ' The conditions are joined with AND, so each extra parameter narrows the result.
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The same SqlParameter objects named in the WHERE text are attached here, so
                ' every placeholder gets its value. A SqlParameter already held by another
                ' command's collection is rejected, so callers pass fresh instances on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtConfig
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE filter, as a strongly typed DataTable.
    ''' </summary>
    ''' <returns>clsDtConfig: strongly typed DataTable.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtConfig
        ' Same filter as GetDataTable with a parameter array, with strOrderBy appended after the
        ' WHERE.
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                slWhere.Add("[" _
                    & scParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " _
                    & scParam.ParameterName)
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE, so it is added only once the filter text is
            ' complete.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtConfig
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE LIKE filter, as a strongly typed DataTable.
    ''' </summary>
    ''' <returns>clsDtConfig: strongly typed DataTable.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtConfig
        ' Same as GetDataTable with a parameter array, except that String values are matched with
        ' LIKE. All other types still use "=".
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                If TypeOf scParam.Value Is String Then
                    ' String values become LIKE patterns, so "%" and "_" in them act as wildcards.
                    ' For example, "@fldConfigKey" set to "Pump%" matches every key starting with
                    ' "Pump".
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " _
                        & scParam.ParameterName)
                Else
                    ' Any value that is not a String, including numbers, DBNull and Nothing, is
                    ' compared with "=" even in the LIKE variants.
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " _
                        & scParam.ParameterName)
                End If
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtConfig
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE LIKE filter, as a strongly typed DataTable.
    ''' </summary>
    ''' <returns>clsDtConfig: strongly typed DataTable.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtConfig
        ' Same filter as GetDataTableLike, with strOrderBy appended after the WHERE.
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                If TypeOf scParam.Value Is String Then
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " _
                        & scParam.ParameterName)
                Else
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " _
                        & scParam.ParameterName)
                End If
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtConfig
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a full table key, as a strongly typed DataTable.
    ''' </summary>
    ''' <returns>clsDtConfig: strongly typed DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal strfldConfigKey As String) As clsDtConfig
        ' Exact match on the key only, so "%" or "_" in strfldConfigKey is compared literally
        ' rather than as a wildcard.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE " & _
                    "[fldConfigKey] = @fldConfigKey"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue types the parameter from the String value. A Nothing key leaves the
                ' parameter without a value and the server rejects the query.
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtConfig
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a full table key, as a strongly typed DataTable.
    ''' </summary>
    ''' <returns>clsDtConfig: strongly typed DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal strfldConfigKey As String) As clsDtConfig
        ' Same key match as the key overload of GetDataTable. ORDER BY follows the WHERE, and
        ' strOrderBy has the same rules as in the other Sort methods.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE " & _
                    "[fldConfigKey] = @fldConfigKey" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDtConfig
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Get Dataset"

    ''' <summary>
    ''' Gets all the records from a database table as a Dataset object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsConfig
        ' Unfiltered and unsorted, so rows come back in whatever order the server returns them.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsConfig
                    ' Rows go into the DataSet table named "Config". If clsDsConfig has no table
                    ' by that name, Fill adds a new untyped one instead.
                    daAdapter.Fill(ds, "Config")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets all the records from a database table as a Dataset object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsConfig
        ' Whole table in a clsDsConfig, in the order given by strOrderBy.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsConfig
                    daAdapter.Fill(ds, "Config")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE filter, as a Dataset object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsConfig
        ' Exact-match filter as in GetDataTable with a parameter array, returned in a clsDsConfig.
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                slWhere.Add("[" _
                    & scParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " _
                    & scParam.ParameterName)
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsConfig
                    daAdapter.Fill(ds, "Config")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE filter, as a Dataset object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsConfig
        ' Same filter as GetDataSet with a parameter array, with strOrderBy appended after the
        ' WHERE.
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                slWhere.Add("[" _
                    & scParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " _
                    & scParam.ParameterName)
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsConfig
                    daAdapter.Fill(ds, "Config")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE LIKE filter, as a Dataset object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsConfig
        ' Same split as GetDataTableLike: String values use LIKE and every other value uses "=".
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                ' As in GetDataTableLike, the runtime type of Value decides between LIKE and "=",
                ' not the parameter's SqlDbType.
                If TypeOf scParam.Value Is String Then
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " _
                        & scParam.ParameterName)
                Else
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " _
                        & scParam.ParameterName)
                End If
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsConfig
                    daAdapter.Fill(ds, "Config")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE LIKE filter, as a Dataset object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsConfig
        ' Same filter as GetDataSetLike, with strOrderBy appended after the WHERE.
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                If TypeOf scParam.Value Is String Then
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " _
                        & scParam.ParameterName)
                Else
                    slWhere.Add("[" _
                        & scParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " _
                        & scParam.ParameterName)
                End If
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsConfig
                    daAdapter.Fill(ds, "Config")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a full table key, as a Dataset Object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal strfldConfigKey As String) As clsDsConfig
        ' Same key match as the key overload of GetDataTable, returned in a clsDsConfig instead.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE " & _
                    "[fldConfigKey] = @fldConfigKey"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The result is a DataSet despite the variable name, filled into its "Config"
                    ' table.
                    Dim dt As New clsDsConfig
                    daAdapter.Fill(dt, "Config")
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a full table key, as a Dataset Object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
        , ByVal strfldConfigKey As String) As clsDsConfig
        ' Returns the same result as the key overload of GetDataSet; only the method name in the
        ' error message differs.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config] " & _
                "WHERE " & _
                    "[fldConfigKey] = @fldConfigKey"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dt As New clsDsConfig
                    daAdapter.Fill(dt, "Config")
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets records from the database based on a WHERE filter, as a Dataset object.
    ''' </summary>
    ''' <returns>clsDsConfig.</returns>
    ''' <remarks>Parameters not supplied in aspParams array are ignored, and no filtering is applied to the field.</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsConfig
        ' Every matching row is returned, not just one, and an empty array returns the whole
        ' table. The filter is the same exact match as GetDataSet with a parameter array.
        Try
            Dim scParam As SqlParameter
            Dim slWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldConfigKey], " & _
                    "[fldConfigValue], " & _
                    "[ConfigDescription] " & _
                "FROM [Config]"

            ' Create the WHERE statement from the parameter array.
            For Each scParam In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                End If
                slWhere.Add("[" _
                    & scParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " _
                    & scParam.ParameterName)
            Next
            ' If we have a WHERE, add it.
            If slWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(slWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim ds As New clsDsConfig
                    daAdapter.Fill(ds, "Config")
                    Return ds
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw   ' Do nothing
        Catch ex As System.Exception
            ' Else we have an error.
            Throw New ApplicationException("clsDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

End Class
