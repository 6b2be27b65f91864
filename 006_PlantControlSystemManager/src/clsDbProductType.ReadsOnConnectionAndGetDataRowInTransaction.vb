Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductType

#Region " Retrieving Records "

    '''********************************************************************************
    ''' <summary>
    ''' Populates local clsDtProductType object
    ''' This function can be used to query the database using the LIKE SQL operator (param: string)
    ''' and the = SQL operator (param: other)
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <param name="aspParams">Parameters to use for the WHERE clause</param>
    ''' <returns>Populated clsDtProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    '''********************************************************************************
    Friend Shared Function GetDataTableLike(
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Builds one WHERE condition per parameter and takes the column name from the
            ' parameter name, so "@fldProductTypeDescription" filters [fldProductTypeDescription].
            ' A name that is not a column fails at the server.
            For Each spParameter As SqlParameter In aspParams
                ' This check throws inside the Try, so the general catch below wraps it again.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                ' Only String values use LIKE, and the caller supplies the wildcards, e.g. "Pump%"
                ' for values starting with Pump. A string without '%', '_' or '[' behaves as an
                ' exact match.
                If TypeOf spParameter.Value Is String Then
                    ' Trim removes '@' from both ends of the name, not just the front.
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "LIKE " & spParameter.ParameterName)
                Else
                    ' Every other type, DBNull included, uses =. Under the default ANSI_NULLS
                    ' setting, "= NULL" is never true, so a DBNull value returns no rows.
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "= " & spParameter.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause and every row is returned. Several
            ' parameters are joined with AND, so a row must meet all of them.
            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The value is in seconds. When it runs out, SqlClient throws SqlException, which
                ' the general catch wraps.
                scmCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command. SqlClient
                ' refuses a parameter that already belongs to another command's collection, so
                ' each call needs fresh parameter instances.
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' already open connection open. The returned table belongs to the caller; the
                    ' Using blocks dispose only the command and the adapter.
                    Dim dtTable As New clsDtProductType()

                    'Fill the table
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged so that it is not wrapped like other errors. This catch must stay
            ' above Catch ex As Exception, or it would never be reached.
            Throw

        Catch ex As Exception
            ' Every other failure, including the '@' check, is rethrown as ApplicationException
            ' with the original as InnerException.
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters the same way as GetDataTableLike, then adds an ORDER BY from GetOrderByClause. An
    ''' invalid sort text throws before the command is created.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                If TypeOf spParameter.Value Is String Then
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "LIKE " & spParameter.ParameterName)
                Else
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "= " & spParameter.ParameterName)
                End If
            Next

            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Add Order by attribute
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' Same rule as in GetDataTableLike: each SqlParameter instance can belong to one
                ' command only.
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtTable As New clsDtProductType()

                    'Fill the table
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    '''********************************************************************************
    ''' <summary>
    ''' Populates local clsDtProductType object
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <returns>Populated clsDtProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    '''********************************************************************************
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal intfldProductTypeID As Integer _
    ) As clsDtProductType
        ' Returns an empty table, not an error, when no row has this ID. The Integer argument is
        ' sent as an int parameter.
        Try
            'Create the command and set its properties
            Using scmCommand As SqlClient.SqlCommand = scConnection.CreateCommand()
                scmCommand.CommandTimeout = 30

                'Create the SQL statement
                scmCommand.CommandText = "SELECT [fldProductTypeID], [fldProductTypeDescription], " & _
                 "[fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], " & _
                 "[ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

                'Initialize the parameter
                scmCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtTable As New clsDtProductType()

                    'Fill the table
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by ID like GetDataTable and sorts by strOrderBy. An invalid sort text throws before
    ''' any command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal intfldProductTypeID As Integer _
    ) As clsDtProductType
        Try
            Dim strSQL As String

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID ORDER BY " & GetOrderByClause(strOrderBy)

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                'Initialize the parameter
                scmCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtTable As New clsDtProductType()

                    'Fill the table
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    '''********************************************************************************
    ''' <summary>
    ''' Populates local clsDsProductType object
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <returns>Populated clsDsProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    '''********************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProductType
        ' Reads every row, unfiltered. The name "ProductType" passed to Fill picks the typed data
        ' set's table of that name; a different name would add a separate untyped table.
        Try

            Dim strSQL As String

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads all rows, sorted. An invalid sort text throws before the command is created.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection _
    ) As clsDsProductType
        Try
            Dim strSQL As String

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] " & _
             "ORDER BY " & GetOrderByClause(strOrderBy)

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Populates local clsDsProductType object
    ''' This function can be used to query the database using the = SQL operator
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <param name="aspParams">Parameters to use for the WHERE clause</param>
    ''' <returns>Populated clsDsProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' This overload always uses =, even for strings, so a '%' in a value is matched
            ' literally, not as a wildcard.
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                 "= " & spParameter.ParameterName)

            Next

            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' Each SqlParameter instance can belong to one command only, so callers pass new
                ' ones per call.
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters with equality as in GetDataSet with parameters, then sorts. LIKE is never used here.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                 "= " & spParameter.ParameterName)

            Next

            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Add Order by attribute
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Populates local clsDsProductType object
    ''' This function can be used to query the database using the LIKE SQL operator
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <param name="aspParams">Parameters to use for the WHERE clause</param>
    ''' <returns>Populated clsDsProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                ' String values get LIKE with caller-supplied wildcards, and all other values use
                ' =, as in GetDataTableLike.
                If TypeOf spParameter.Value Is String Then
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "LIKE " & spParameter.ParameterName)
                Else
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "= " & spParameter.ParameterName)
                End If
            Next

            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Matches GetDataSetLike plus sorting. The sort text is checked after the WHERE clause is
    ''' built but before the database is touched.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                If TypeOf spParameter.Value Is String Then
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "LIKE " & spParameter.ParameterName)
                Else
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "= " & spParameter.ParameterName)
                End If
            Next

            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Add Order by attribute
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    '''********************************************************************************
    ''' <summary>
    ''' Populates local clsDsProductType object
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <returns>Populated clsDsProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    '''********************************************************************************
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal intfldProductTypeID As Integer _
    ) As clsDsProductType
        ' A missing ID leaves the data set's table empty without raising an error.
        Try
            Dim strSQL As String

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                'Initialize the parameter
                scmCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by ID and sorts. An invalid sort text throws before the command exists.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal intfldProductTypeID As Integer _
    ) As clsDsProductType
        Try
            Dim strSQL As String

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID ORDER BY " & GetOrderByClause(strOrderBy)

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                'Initialize the parameter
                scmCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    '''********************************************************************************
    ''' <summary>
    ''' Populates local clsDsProductType object for a single product type
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <returns>Populated clsDsProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    '''********************************************************************************
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, _
     ByVal intfldProductTypeID As Integer _
    ) As clsDsProductType
        ' Same query and result as GetDataSet by ID. A missing ID gives an empty table rather than
        ' an error.
        Try
            Dim strSQL As String

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] " & _
             "WHERE [fldProductTypeID] = @fldProductTypeID"

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                'Initialize the parameter
                scmCommand.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetRecord: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''Populates local clsDsProductType object
    ''' This function can be used to query the database using the = SQL operator
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <param name="aspParams">Parameters to use for the WHERE clause</param>
    ''' <returns>Populated clsDsProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                ' Uses equality only, so wildcard characters in string values are compared
                ' literally.
                strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                 "= " & spParameter.ParameterName)

            Next

            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetRecord: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''Populates local clsDsProductType object
    ''' This function can be used to query the database using the LIKE SQL operator (param: string)
    ''' and the = SQL operator (param: other)
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <param name="aspParams">Parameters to use for the WHERE clause</param>
    ''' <returns>Populated clsDsProductType object</returns>
    ''' <remarks>Program will halt on error</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        Try
            Dim strSQL As String
            Dim strWhereConditions As New List(Of String)

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParameter.ParameterName)
                End If

                ' String values use LIKE and the caller must include wildcards; other values use
                ' =.
                If TypeOf spParameter.Value Is String Then
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "LIKE " & spParameter.ParameterName)
                Else
                    strWhereConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"}) & "] " & _
                     "= " & spParameter.ParameterName)
                End If
            Next

            If strWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereConditions.ToArray, " AND ")
            End If

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the dataset And related table
                    Dim dsDataSet = New clsDsProductType

                    'Fill the dataset
                    sdaAdapter.Fill(dsDataSet, "ProductType")
                    Return dsDataSet
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetRecord: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Populates local clsDrProductType object
    ''' </summary>
    ''' <param name="scConnection">SQL connection to the database</param>
    ''' <returns>Populated clsDrProductType object</returns>
    ''' <remarks>No error is thrown if missing</remarks>
    Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction _
    ) As clsDrProductType
        ' Stays Nothing when the table is empty, and that Nothing is returned without an error.
        Dim drRow As clsDrProductType = Nothing

        ' The transaction goes to the command because SqlClient rejects a command on a connection
        ' with a pending local transaction unless the command is enlisted in it. Nothing is
        ' accepted when there is no transaction.
        Try
            Dim strSQL As String

            'Create the SQL statement
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], " & _
             "[fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            'Create the command and set its properties
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                'Create the adapter
                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    'Create the table and populate it
                    Using dtTable = New clsDtProductType

                        'Fill the dataset
                        sdaAdapter.Fill(dtTable)

                        'Get the DataRow
                        If dtTable.Rows.Count > 0 Then
                            ' There is no WHERE or ORDER BY, so this is whichever row the server
                            ' returned first, not any particular product type. The cast depends on
                            ' the typed table creating clsDrProductType rows; otherwise
                            ' InvalidCastException is raised and wrapped below.
                            drRow = DirectCast(dtTable.Rows(0), clsDbProductType.clsDrProductType)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataRow: Error retrieving data from" & _
             " table ""ProductType"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Allow-list for GetOrderByClause, matching the selected columns. A column added to the SELECT
    ''' lists cannot be sorted on until it is also added here.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {"fldProductTypeID", "fldProductTypeDescription", _
     "fldProductTypeActive", "fldProductTypeOrder", "fldProductTypeIsSubOp", "ProductExoGroupID"}

    ''' <summary>
    ''' Builds the ORDER BY list only from known column names, because this text is joined into the
    ''' SQL rather than sent as a parameter. For example, "t.[fldProductTypeOrder] desc,
    ''' fldProductTypeID" gives "[fldProductTypeOrder] DESC, [fldProductTypeID] ASC". Any bad term
    ''' throws ArgumentException. Callers run this inside their Try, so their callers receive it
    ''' wrapped in ApplicationException.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        Dim strTerms As New List(Of String)

        ' A blank string or a trailing comma produces an empty term, which throws. A Nothing
        ' argument fails here with NullReferenceException.
        For Each strTerm As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
             StringSplitOptions.RemoveEmptyEntries)
            ' Each term must be a column with at most one direction word after it. A term with a
            ' third word is rejected, so no further SQL can travel along with a sort term.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            ' Keeps only the text after the last dot and strips the outer brackets, so
            ' "dbo.ProductType.[fldProductTypeActive]" becomes "fldProductTypeActive". With no
            ' dot, LastIndexOf gives -1, and adding 1 makes the whole word the column.
            Dim strColumn As String = astrParts(0).Substring(astrParts(0).LastIndexOf("."c) + 1).Trim(New Char() {"["c, "]"c})
            ' Matching ignores case, so "FLDPRODUCTTYPEORDER" is accepted.
            Dim strMatch As String = Array.Find(astrSortColumns, _
             Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ArgumentException("Invalid sort column: " & strOrderBy)
            End If

            Dim strDirection As String = "ASC"
            If astrParts.Length = 2 Then
                ' Direction is case-insensitive, so "desc" becomes "DESC". A term with no
                ' direction sorts ASC.
                strDirection = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ArgumentException("Invalid sort direction: " & strOrderBy)
                End If
            End If

            ' The SQL gets the allow-list spelling in strMatch, never the caller's text, so casing
            ' or brackets in the input cannot reach the statement.
            strTerms.Add("[" & strMatch & "] " & strDirection)
        Next

        ' Terms keep the caller's order, which sets the sort priority.
        Return Join(strTerms.ToArray, ", ")
    End Function

#End Region

End Class
