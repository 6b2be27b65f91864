Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbFreshStock

#Region "Methods"
	' These shared (static) methods are used to retrieve
	' records from the database that match the parameter(s) passed to the
	' method.  These methods provide a simple way to return a populated
	'  clsDsFreshStock object that can be used for retrieve operations.

#Region "Retrieve DataSets"
    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves ALL records matching the search criteria as defined by any and all provided SqlParameters.
    ''' </summary>
    '''
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetDataSet( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            ' Each parameter adds one condition, and all conditions are joined with AND, so a row
            ' must satisfy every one to be returned. Passing no parameters leaves out the WHERE
            ' clause and returns every row.
            For Each aspParam In aspParams
                ' This check runs before any connection is opened. The exception it throws is
                ' caught by the general Catch below and reaches the caller wrapped in a second
                ' ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                ' The column name is the parameter name with every leading and trailing '@'
                ' trimmed off, so "@fldProductCode" yields "[fldProductCode] = @fldProductCode".
                ' The parameter name must therefore match a FreshStock column exactly. Any other
                ' name reaches the server as an unknown column and the statement fails there.
                lstWhere.Add("[" & _
                             aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & _
                             aspParam.ParameterName)
            Next
            ' For example, "@fldOperatorCode" and "@fldFreshStockState" give " WHERE
            ' [fldOperatorCode] = @fldOperatorCode AND [fldFreshStockState] =
            ' @fldFreshStockState".
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        ' The timeout is in seconds. A query running longer is cancelled, and the
                        ' resulting error is wrapped below.
                        .CommandTimeout = 30
                        ' AddRange attaches the caller's SqlParameter objects to this command's
                        ' collection. The same instances cannot be added to another command in a
                        ' later call, so build new parameters for each call.
                        .Parameters.AddRange(aspParams)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetDataSet = New clsDsFreshStock
                        ' Fill loads into the table named "FreshStock" in the typed data set. With
                        ' a different name it would add a separate untyped table and leave the
                        ' typed one empty.
                        _sdaDataAdapter.Fill(GetDataSet, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            ' Every other failure reaches callers as ApplicationException with the original kept
            ' as InnerException. This includes connection, timeout and SQL errors.
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataSet: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves ALL records matching the search criteria as defined by any and all provided SqlParameters.
    ''' </summary>
    '''
    ''' <param name="strOrderBy">An SQL ORDER BY statement to specify the order of the returned records. (CANNOT be a user-specified value.)</param>
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            ' Same rules as GetDataSet: every name needs a leading '@' and must name a FreshStock
            ' column once the '@' is trimmed.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & _
                             aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & _
                             aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended verbatim after any WHERE clause, so it must be a complete
            ' list such as "[fldFreshStockDateTime] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        ' The caller's parameter instances become bound to this command and cannot
                        ' be reused on another one.
                        .Parameters.AddRange(aspParams)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetDataSetSort = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetDataSetSort, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataSet: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves ALL records matching the search criteria as defined by any and all provided SqlParameters.
    ''' Uses the SQL Like operator instead of equals (=) for string fields.
    ''' </summary>
    '''
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetDataSetLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            ' Same name rules as GetDataSet. The choice between LIKE and "=" below is made per
            ' parameter, so one call can mix both.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                ' Only a String value selects LIKE, and the caller supplies any wildcards. For
                ' example, "AB%" matches values starting with AB, while a value with no wildcards
                ' behaves like an equality test. Nothing and DBNull.Value are not String, so they
                ' fall through to "=".
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] LIKE " & _
                                 aspParam.ParameterName)
                Else
                    ' A DBNull.Value parameter produces "= @name". Under default ANSI_NULLS
                    ' settings this matches no row, because a comparison with NULL is never true.
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] = " & _
                                 aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        ' String parameters are sent as given, so any wildcard characters in them
                        ' take effect in the LIKE test.
                        .Parameters.AddRange(aspParams)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetDataSetLike = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetDataSetLike, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataSet: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves ALL records matching the search criteria as defined by any and all provided SqlParameters.
    ''' Uses the SQL Like operator instead of equals (=) for string fields.
    ''' </summary>
    '''
    ''' <param name="strOrderBy">An SQL ORDER BY statement to specify the order of the returned records. (CANNOT be a user-specified value.)</param>
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                ' As in GetDataSetLike, only String values use LIKE, and Nothing or DBNull.Value
                ' values use "=".
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] LIKE " & _
                                 aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] = " & _
                                 aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        .Parameters.AddRange(aspParams)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetDataSetLikeSort = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetDataSetLikeSort, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataSet: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves ALL records matching the search criteria as defined by any and all provided SqlParameters.
    ''' </summary>
    '''
    ''' <param name="lngfldFreshStockID">An Int64 value identifying the fldFreshStockID of the records to be retrieved.</param>
    Friend Shared Function GetDataSet( _
            ByVal lngfldFreshStockID As Int64) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock] " & _
                     "WHERE [fldFreshStockID] = @fldFreshStockID"

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        ' AddWithValue infers the SQL type from the Int64 argument, so the
                        ' parameter is sent as bigint.
                        .Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetDataSet = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetDataSet, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataSet: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

#Region "Retrieve One Specific DataSet"
    ''' <summary>
    ''' This does the same as GetDataSet by fldFreshStockID, with strOrderBy appended after the
    ''' fixed ID filter. Only the order of rows sharing that ID is affected.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldFreshStockID As Int64) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock] " & _
                     "WHERE [fldFreshStockID] = @fldFreshStockID" & _
                     " ORDER BY " & OrderByTerm(strOrderBy)
            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        ' The parameter is sent as bigint, inferred from the Int64 argument.
                        .Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetDataSetSort = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetDataSetSort, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataSet: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

#End Region

#End Region

#Region "Retrieve Single Record DataSets"
    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves only the first record matching the search criteria as defined by any and all provided SqlParameters.
    ''' </summary>
    '''
    ''' <param name="lngfldFreshStockID">An Int64 value identifying the fldFreshStockID of the records to be retrieved.</param>
    Friend Shared Function GetRecord( _
            ByVal lngfldFreshStockID As Int64) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            ' The filter is fixed to fldFreshStockID, and the result holds every row with that ID,
            ' possibly none.
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock] " & _
                     "WHERE [fldFreshStockID] = @fldFreshStockID"

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        .Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetRecord = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetRecord, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetRecord: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves only the first record matching the search criteria as defined by any and all provided SqlParameters.
    ''' </summary>
    '''
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetRecord( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            ' Same name rules as GetDataSet, and all conditions are joined with AND.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & _
                             aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & _
                             aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        ' The caller's parameter instances become bound to this command and cannot
                        ' be reused on another one.
                        .Parameters.AddRange(aspParams)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetRecord = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetRecord, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetRecord: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

    ''' <summary>
    ''' Returns a populated clsDsFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves only the first record matching the search criteria as defined by any and all provided SqlParameters.
    ''' Uses the SQL Like operator instead of equals (=) for string fields.
    ''' </summary>
    '''
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                ' Only String values use LIKE with caller-supplied wildcards. Other values,
                ' including Nothing and DBNull.Value, use "=".
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] LIKE " & _
                                 aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] = " & _
                                 aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Connect to the database and retrieve the records.
            Using _scConnection As New SqlConnection(Connection.PcsConnectionString)
                _scConnection.Open()

                Using _scCommand As New SqlCommand(strSQL, _scConnection)
                    With _scCommand
                        .CommandTimeout = 30
                        .Parameters.AddRange(aspParams)
                    End With

                    Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                        ' Fill a DataSet with the records.
                        GetRecordLike = New clsDsFreshStock
                        _sdaDataAdapter.Fill(GetRecordLike, "FreshStock")
                    End Using
                End Using
                _scConnection.Close()
            End Using
        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetRecord: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

#End Region

#Region "Retrieve DataRows"
    ''' <summary>
    ''' Returns a populated clsDtFreshStock.clsDrFreshStock object filled with the data based on the provided parameter.
    ''' Retrieves only the first record of the table.
    ''' </summary>
    '''
    ''' <param name="scConnection">The SqlConnection to use to retrieve the DataRow from the database.</param>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) _
            As clsDbFreshStock.clsDrFreshStock

        ' This stays Nothing when the query returns no rows, so callers must test the result
        ' before use.
        Dim drReturn As clsDbFreshStock.clsDrFreshStock = Nothing

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"

            ' Retrieve the records using the provided connection.
            Using _scCommand As New SqlCommand(strSQL, scConnection)
                ' The caller's connection is used as given and is never opened or closed here.
                ' Fill opens it if it is closed and closes it again afterwards; an already open
                ' connection stays open.
                _scCommand.CommandTimeout = 30

                Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                    ' The whole table is read but only the first row is kept, and without ORDER BY
                    ' the server decides which row comes first. The cast below relies on
                    ' clsDtFreshStock creating clsDrFreshStock rows; if it did not, the cast would
                    ' throw and be wrapped below.
                    Using dtResults As New clsDbFreshStock.clsDtFreshStock
                        ' Fill a DataTable with the records.
                        _sdaDataAdapter.Fill(dtResults)

                        ' Pass back the first row.
                        If dtResults.Rows.Count > 0 Then _
                            drReturn = DirectCast(dtResults.Rows(0), clsDbFreshStock.clsDrFreshStock)
                    End Using
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataRow: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

        ' This is Nothing when FreshStock is empty.
        Return drReturn
    End Function

    ''' <summary>
    ''' Returns a populated clsDtFreshStock.clsDrFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves only the first record matching the search criteria as defined by any and all provided SqlParameters.
    ''' </summary>
    '''
    ''' <param name="scConnection">The SqlConnection to use to retrieve the DataRow from the database.</param>
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbFreshStock.clsDrFreshStock

        Dim drReturn As clsDbFreshStock.clsDrFreshStock = Nothing

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            ' Same name rules as GetDataSet. With no parameters, every row is read and only the
            ' first is kept.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & _
                             aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                             "] = " & _
                             aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Retrieve the records using the provided connection.
            Using _scCommand As New SqlCommand(strSQL, scConnection)
                _scCommand.CommandTimeout = 30
                ' The caller's parameter instances become bound to this command and cannot be
                ' reused on another one.
                _scCommand.Parameters.AddRange(aspParams)

                Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)
                    ' When several rows match, only the first is kept, and with no ORDER BY the
                    ' server's row order decides which one that is.
                    Using dtResults As New clsDbFreshStock.clsDtFreshStock
                        ' Fill a DataTable with the records.
                        _sdaDataAdapter.Fill(dtResults)

                        ' Pass back the first row.
                        If dtResults.Rows.Count > 0 Then _
                            drReturn = DirectCast(dtResults.Rows(0), clsDbFreshStock.clsDrFreshStock)
                    End Using
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataRow: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

        ' This is Nothing when no row matches the filters.
        Return drReturn
    End Function

    ''' <summary>
    ''' Returns a populated clsDtFreshStock.clsDrFreshStock object filled with the data based on the provided parameter(s).
    ''' Retrieves only the first record matching the search criteria as defined by any and all provided SqlParameters.
    ''' Uses the SQL Like operator instead of equals (=) for string fields.
    ''' </summary>
    '''
    ''' <param name="scConnection">The SqlConnection to use to retrieve the DataRow from the database.</param>
    ''' <param name="aspParams">One or more SqlParamters to use to retrieve data with.</param>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
            As clsDbFreshStock.clsDrFreshStock

        Dim drReturn As clsDbFreshStock.clsDrFreshStock = Nothing

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then _
                        Throw New  _
                                ApplicationException("Parameter name missing leading '@'. " & _
                                                     "Parameter: " & aspParam.ParameterName)
                ' Only String values use LIKE, so a pattern such as "AB%" can match several rows.
                ' Only the first of them is returned.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] LIKE " & _
                                 aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & _
                                 aspParam.ParameterName.Trim(New Char() {"@"c}) & _
                                 "] = " & _
                                 aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Retrieve the records using the provided connection.
            Using _scCommand As New SqlCommand(strSQL, scConnection)
                _scCommand.CommandTimeout = 30
                ' The caller's connection is used as given, and Fill opens and closes it only if
                ' it was closed.
                _scCommand.Parameters.AddRange(aspParams)

                Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)
                    Using dtResults As New clsDbFreshStock.clsDtFreshStock
                        ' Fill a DataTable with the records.
                        _sdaDataAdapter.Fill(dtResults)

                        ' Pass back the first row.
                        If dtResults.Rows.Count > 0 Then _
                            drReturn = DirectCast(dtResults.Rows(0), clsDbFreshStock.clsDrFreshStock)
                    End Using
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataRow: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

        Return drReturn
    End Function

#Region "Retrieve One Specific DataRow"
    ''' <summary>
    ''' Returns a populated clsDtFreshStock.clsDrFreshStock object filled with the data based on the provided parameter.
    ''' Retrieves only the first record matching the provided fldFreshStockID.
    ''' </summary>
    '''
    ''' <param name="scConnection">The SqlConnection to use to retrieve the DataRow from the database.</param>
    ''' <param name="lngfldFreshStockID">An Int64 value identifying the fldFreshStockID of the records to be retrieved.</param>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldFreshStockID As Int64) _
            As clsDbFreshStock.clsDrFreshStock

        ' This stays Nothing when no row has the given fldFreshStockID.
        Dim drReturn As clsDbFreshStock.clsDrFreshStock = Nothing

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock] " & _
                     "WHERE [fldFreshStockID] = @fldFreshStockID"

            ' Retrieve the records using the provided connection.
            Using _scCommand As New SqlCommand(strSQL, scConnection)
                _scCommand.CommandTimeout = 30
                ' The parameter is sent as bigint, inferred from the Int64 argument.
                _scCommand.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                    ' Only the first row with this ID is kept, so further rows sharing the ID are
                    ' never returned.
                    Using dtResults As New clsDbFreshStock.clsDtFreshStock

                        ' Fill a DataTable with the records.
                        _sdaDataAdapter.Fill(dtResults)

                        ' Pass back the first row.
                        If dtResults.Rows.Count > 0 Then _
                            drReturn = DirectCast(dtResults.Rows(0), clsDbFreshStock.clsDrFreshStock)
                    End Using
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataRow: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

        Return drReturn
    End Function

#End Region

#End Region

#Region "Retrieve DataTables"
    ''' <summary>
    ''' Returns a populated clsDbFreshStock.clsDtFreshStock object filled with the data based on the provided parameter.
    ''' Retrieves ALL records of the table.
    ''' </summary>
    '''
    ''' <param name="scConnection">The SqlConnection to use to retrieve the DataTable from the database.</param>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) _
            As clsDbFreshStock.clsDtFreshStock

        ' This returns every row of FreshStock in server order. An empty table gives an empty
        ' table, not Nothing.
        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]"

            ' Retrieve the records using the provided connection.
            Using _scCommand As New SqlCommand(strSQL, scConnection)
                ' The caller's connection is left in the state it was passed in, because Fill
                ' opens and closes it only if it was closed.
                _scCommand.CommandTimeout = 30

                Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)

                    ' Fill a DataTable with the records.
                    GetDataTable = New clsDbFreshStock.clsDtFreshStock
                    _sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataTable: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

    ''' <summary>
    ''' This returns every row of FreshStock in the order given by strOrderBy, using the caller's
    ''' connection as GetDataTable does.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) _
            As clsDbFreshStock.clsDtFreshStock

        Try

            ' Build the SQL SELECT statement.
            Dim strSQL As String
            ' There is no WHERE clause, so strOrderBy follows FROM directly. It must be a complete
            ' column list; an empty one leaves the rows unsorted.
            strSQL = "SELECT " & _
                     "[fldFreshStockID], " & _
                     "[fldFreshStockQuantity], " & _
                     "[fldFreshStockDateTime], " & _
                     "[fldOperatorCode], " & _
                     "[fldFreshStockState], " & _
                     "[fldFreshStockBarcode], " & _
                     "[fldFreshStockTypeID], " & _
                     "[fldProductCode] " & _
                     "FROM [FreshStock]" & _
                     " ORDER BY " & OrderByTerm(strOrderBy)
            ' Retrieve the records using the provided connection.
            Using _scCommand As New SqlCommand(strSQL, scConnection)
                _scCommand.CommandTimeout = 30

                Using _sdaDataAdapter As New SqlDataAdapter(_scCommand)
                    ' Fill a DataTable with the records.
                    GetDataTableSort = New clsDbFreshStock.clsDtFreshStock
                    ' An empty table yields an empty result, not Nothing.
                    _sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch thrException As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException( _
                    "clsDbFreshStock.GetDataTable: " & _
                    "Error retrieving data from table ""FreshStock"": " & _
                    excError.Message, _
                    excError)
        End Try

    End Function

#End Region

#End Region

End Class
