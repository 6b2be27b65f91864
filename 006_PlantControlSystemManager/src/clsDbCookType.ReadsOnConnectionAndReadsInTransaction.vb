Partial Friend NotInheritable Class clsDbCookType

#Region "Methods - Get"

#Region "Get Data Table"

    ''' <summary>
    ''' Get a data table matching given key.
    ''' </summary>
    ''' <param name="strfldCookTypeCode">DB Field: fldCookTypeCode, Max length=50, Primary Key.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldCookTypeCode As String) As clsDtCookType

        ' Returns the typed table filled with the rows whose fldCookTypeCode equals the given
        ' code. No match gives an empty table, not Nothing. A Nothing code is not sent as NULL;
        ' SqlClient reports the parameter as not supplied, and the error arrives wrapped below.
        ' Fill opens a closed connection and closes it again afterwards, but leaves an open one
        ' open. The command carries no transaction, so it fails while the connection has a pending
        ' local transaction. The ThreadAbortException catch must stay ahead of the general catch,
        ' so an abort is rethrown as is rather than wrapped.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType] " &
                                "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data table.
                    Dim dt As New clsDtCookType

                    'Call fill method within TableAdapter class.
                    sdAdapter.Fill(dt)

                    'Return filled data table.
                    Return dt

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Get a data table matching given key.
    ''' </summary>
    ''' <param name="strOrderBy">Sql ORDER BY clause.</param>
    ''' <param name="strfldCookTypeCode">DB Field: fldCookTypeCode, Max length=50, Primary Key.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldCookTypeCode As String) As clsDtCookType

        ' Same lookup as GetDataTable, with strOrderBy appended after the WHERE clause. SQL
        ' requires ORDER BY last, so nothing may be added after it. strOrderBy must be a complete
        ' column list, such as "[fldCookTypeDescription] DESC". The sort only matters when more
        ' than one row has the given code.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType] " &
                                "WHERE [fldCookTypeCode] = @fldCookTypeCode" &
                                " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data table.
                    Dim dt As New clsDtCookType

                    'Call fill method within TableAdapter class.
                    sdAdapter.Fill(dt)

                    'Return filled data table.
                    Return dt

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataTableSort

#End Region 'Get Data Table

#Region "Get Data Sets"

    ''' <summary>
    ''' Get a data set containing the entire table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsCookType

        ' Reads the whole table with no filter into the data set table named "CookType". Fill
        ' creates a table with that name when the data set has none, so the name must match the
        ' typed table for the rows to arrive typed. An empty CookType table gives an empty result,
        ' not an error. CommandTimeout is in seconds; a read that runs past 30 raises a
        ' SqlException, which is wrapped below.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Get a data set containing the entire table using the given sort order.
    ''' </summary>
    ''' <param name="strOrderBy">Sql ORDER BY clause.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsCookType

        ' Reads the whole table in the order given by strOrderBy, for example "[fldCookTypeActive]
        ' DESC, [fldCookTypeCode]".
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]" &
                                " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSetSort

    ''' <summary>
    ''' Get a data set relating to the given parameters.
    ''' </summary>
    ''' <param name="aspParams">Sql SELECT WHERE parameters.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCookType

        ' Builds one "=" term per parameter and joins the terms with AND. For example,
        ' @fldCookTypeCode and @fldCookTypeActive give "WHERE [fldCookTypeCode] = @fldCookTypeCode
        ' AND [fldCookTypeActive] = @fldCookTypeActive". Each parameter name, after the @, must be
        ' a CookType column. Called with no parameters, the array is empty, no WHERE is added and
        ' the whole table comes back. AddRange attaches the parameter objects to this command's
        ' collection, and disposing the command does not release them. A SqlParameter can belong
        ' to only one collection, so callers must pass new parameter objects on each call.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' This throw sits inside the Try, so the caller gets it wrapped in a second
                    ' ApplicationException with the "Error retrieving data" prefix, and this one
                    ' as the inner exception. The check runs before AddRange and before any
                    ' statement is sent. A rejected call therefore leaves every parameter object
                    ' unattached and free to reuse. Trim("@"c) below strips every leading and
                    ' trailing @, so only the name body becomes the column.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Get a data set relating to the given parameters using the given sort order.
    ''' </summary>
    ''' <param name="strOrderBy">Sql ORDER BY clause.</param>
    ''' <param name="aspParams">Sql SELECT WHERE parameters.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCookType

        ' Same filtering as the parameter form of GetDataSet, with ORDER BY appended after the
        ' WHERE terms, the order SQL requires. With no parameters, the sort applies to the whole
        ' table.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Rejected before the statement is built or any parameter is attached. The
                    ' outer catch wraps this in a second ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Add sort order.
            sql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSetSort

    ''' <summary>
    ''' Get a data set relating to the given parameters.
    ''' NOTE: Parameters that are strings use LIKE to support wildcards.
    ''' </summary>
    ''' <param name="aspParams">Sql SELECT WHERE like parameters.</param>
    ''' <remarks>NOTE: Parameters that are strings use LIKE to support wildcards.</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCookType

        ' String values compare with LIKE and all other values with "=". The choice follows the
        ' runtime type of Value, not SqlDbType. The caller supplies the wildcards: "%" for any run
        ' of characters and "_" for exactly one. For example, "A%" for @fldCookTypeCode matches
        ' every code starting with A. "A_1" matches "AB1" as well as "A_1", because "_" in the
        ' value is itself a wildcard.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                'NOTE: Fields of type string use LIKE to support wildcards.
                If TypeOf spParam.Value Is String Then
                    ' Example: a Value of "%abc%" gives "[fldCookTypeDescription] LIKE
                    ' @fldCookTypeDescription", which matches every description containing abc.
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including Boolean and DBNull, use equality. A DBNull
                    ' value therefore adds a term that matches no row under the default ANSI_NULLS
                    ' setting, since "= NULL" is never true.
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSetLike

    ''' <summary>
    ''' Get a data set relating to the given parameters using the given sort order.
    ''' NOTE: Parameters that are strings use LIKE to support wildcards.
    ''' </summary>
    ''' <param name="strOrderBy">Sql ORDER BY clause.</param>
    ''' <param name="aspParams">Sql SELECT WHERE like parameters.</param>
    ''' <remarks>NOTE: Parameters that are strings use LIKE to support wildcards.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCookType

        ' The LIKE filtering of GetDataSetLike plus the sort. ORDER BY goes after the WHERE terms,
        ' and with no parameters it sorts the whole table.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Thrown before AddRange, so the parameter objects stay unattached. The outer
                    ' catch wraps this in a second ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                'NOTE: Fields of type string use LIKE to support wildcards.
                If TypeOf spParam.Value Is String Then
                    ' A string value makes this column a LIKE term, so "%" or "_" inside the value
                    ' act as wildcards.
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, DBNull included, use equality.
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Add sort order.
            sql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSetLikeSort

    ''' <summary>
    ''' Get a data set matching given key.
    ''' </summary>
    ''' <param name="strfldCookTypeCode">DB Field: fldCookTypeCode, Max length=50, Primary Key.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal strfldCookTypeCode As String) As clsDsCookType

        ' Data set form of the key lookup. Rows land in the table named "CookType", and no match
        ' leaves that table empty rather than returning Nothing. A Nothing code fails as in
        ' GetDataTable.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType] " &
                                "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSet

    ''' <summary>
    ''' Get a data set matching given key and using the given sort order.
    ''' </summary>
    ''' <param name="strOrderBy">Sql ORDER BY clause.</param>
    ''' <param name="strfldCookTypeCode">DB Field: fldCookTypeCode, Max length=50, Primary Key.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal strfldCookTypeCode As String) As clsDsCookType

        ' Key lookup in the data set form with ORDER BY appended last. The sort only matters when
        ' more than one row has the code. An empty strOrderBy leaves the rows unsorted.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType] " &
                                "WHERE [fldCookTypeCode] = @fldCookTypeCode" &
                                " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetDataSetSort

#End Region 'Get Data Sets

#Region "Get Data Rows"

    ''' <summary>
    ''' Get a data row matching given key.
    ''' </summary>
    ''' <param name="strfldCookTypeCode">DB Field: fldCookTypeCode, Max length=50, Primary Key.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal strfldCookTypeCode As String) As clsDsCookType

        ' Returns the data set, not a single row, from the same statement as the key form of
        ' GetDataSet. The caller reads the row from the "CookType" table and must handle that
        ' table being empty.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType] " &
                                "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetRecord

    ''' <summary>
    ''' Get a data row relating to the given parameters.
    ''' </summary>
    ''' <param name="aspParams">Sql SELECT WHERE parameters.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCookType

        ' Returns every matching row in a data set, not only the first. Every term is exact
        ' equality. With no parameters, the whole table comes back.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Thrown before the statement is built. The caller sees it wrapped by the
                    ' outer catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetRecord

    ''' <summary>
    ''' Get a data row relating to the given parameters.
    ''' NOTE: Parameters that are strings use LIKE to support wildcards.
    ''' </summary>
    ''' <param name="aspParams">Sql SELECT WHERE like parameters.</param>
    ''' <remarks>NOTE: Parameters that are strings use LIKE to support wildcards.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCookType

        ' Returns every row matching the LIKE and "=" terms, not only the first. A string value of
        ' "%" matches every row whose value in that column is not NULL.
        Try
            '-------------------------------------------------------------------------------------------------------------------
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Thrown before the statement is built. The caller sees it wrapped by the
                    ' outer catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                'NOTE: Fields of type string use LIKE to support wildcards.
                If TypeOf spParam.Value Is String Then
                    ' LIKE is used only when the runtime type of Value is String.
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull, compare with "=".
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '................................................................................................................
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data set.
                    Dim ds As New clsDsCookType

                    'Call fill method within Adapter class.
                    sdAdapter.Fill(ds, "CookType")

                    'Return filled data set.
                    Return ds

                End Using 'sdAdapter

            End Using 'scCommand
            '-------------------------------------------------------------------------------------------------------------------

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try

    End Function 'GetRecordLike

    ''' <summary>
    ''' Populate a Data Row with the first record of the table.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction) As clsDrCookType

        '-------------------------------------------------------------------------------------------------------------------
        'Default result.
        Dim drResult As clsDrCookType = Nothing

        ' Returns the first row of an unfiltered read, or Nothing when the table is empty. The
        ' statement has no ORDER BY, so the server decides which row comes first. The whole table
        ' is read to take one row. stTransaction must belong to scConnection, and that connection
        ' must already be open. Nothing is accepted only when the connection has no pending local
        ' transaction; otherwise SqlClient refuses to run the command.
        Try
            '...............................................................................................................
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection, stTransaction)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data table within using block to ensure correct disposal.
                    Using dt As New clsDtCookType

                        'Call fill method within TableAdapter class.
                        sdAdapter.Fill(dt)

                        '.......................................................................................................
                        'Is at least 1 row returned?
                        If dt.Rows.Count > 0 Then
                            'Yes, get the first row.
                            drResult = dt.Rows(0)
                        End If

                    End Using 'dt

                End Using 'sdAdapter

            End Using 'scCommand
            '...............................................................................................................

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try
        '-------------------------------------------------------------------------------------------------------------------

        'Return row.
        Return drResult

    End Function 'GetDataRow

    ''' <summary>
    ''' Populate a Data Row relating to the given parameters.
    ''' </summary>
    ''' <param name="aspParams">Sql SELECT WHERE parameters.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrCookType

        '-------------------------------------------------------------------------------------------------------------------
        'Default result.
        Dim drResult As clsDrCookType = Nothing

        ' Returns the first matching row, or Nothing when none match. The statement has no ORDER
        ' BY, so with several matches the server decides which comes first. With no parameters,
        ' this reads the whole table. The transaction rules of the unfiltered GetDataRow apply.
        Try
            '...............................................................................................................
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so it reaches the caller wrapped. No parameter has
                    ' been attached to a command yet.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection, stTransaction)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '-----------------------------------------------------------------------------------------------------------
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data table within using block to ensure correct disposal.
                    Using dt As New clsDtCookType

                        'Call fill method within TableAdapter class.
                        sdAdapter.Fill(dt)

                        '.......................................................................................................
                        'Is at least 1 row returned?
                        If dt.Rows.Count > 0 Then
                            'Yes, get the first row.
                            drResult = dt.Rows(0)
                        End If

                    End Using 'dt

                End Using 'sdAdapter

            End Using 'scCommand
            '...............................................................................................................

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try
        '-------------------------------------------------------------------------------------------------------------------

        'Return row.
        Return drResult

    End Function 'GetDataRow

    ''' <summary>
    ''' Populate a Data Row relating to the given parameters.
    ''' NOTE: Parameters that are strings use LIKE to support wildcards.
    ''' </summary>
    ''' <param name="aspParams">Sql SELECT WHERE like parameters.</param>
    ''' <remarks>NOTE: Parameters that are strings use LIKE to support wildcards.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrCookType

        '-------------------------------------------------------------------------------------------------------------------
        'Default result.
        Dim drResult As clsDrCookType = Nothing

        ' Like the parameter form of GetDataRow, but string values use LIKE, so a pattern can
        ' match several rows and only the first is returned. The statement has no ORDER BY, so
        ' which row that is depends on the server. Returns Nothing when nothing matches.
        Try
            '...............................................................................................................
            'Declare variable.
            Dim lcolWhere As New List(Of String)

            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType]"

            'Generate filter terms.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'If parameter name does not start with @ sign as required for sql, then assume not a field name and throw an error.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Thrown inside the Try, so it reaches the caller wrapped. The parameters stay
                    ' unattached.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Specify filter for this field.
                'NOTE: Fields of type string use LIKE to support wildcards.
                If TypeOf spParam.Value Is String Then
                    ' String values become LIKE terms, so "%" and "_" in the value act as
                    ' wildcards.
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, DBNull included, compare with "=".
                    lcolWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next 'spParam

            'Add filter terms to sql statement.
            If lcolWhere.Count > 0 Then sql &= " WHERE " & Join(lcolWhere.ToArray, " AND ")

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection, stTransaction)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '-----------------------------------------------------------------------------------------------------------
                'Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data table within using block to ensure correct disposal.
                    Using dt As New clsDtCookType

                        'Call fill method within TableAdapter class.
                        sdAdapter.Fill(dt)

                        '.......................................................................................................
                        'Is at least 1 row returned?
                        If dt.Rows.Count > 0 Then
                            'Yes, get the first row.
                            drResult = dt.Rows(0)
                        End If

                    End Using 'dt

                End Using 'sdAdapter

            End Using 'scCommand
            '...............................................................................................................

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try
        '-------------------------------------------------------------------------------------------------------------------

        'Return row.
        Return drResult

    End Function 'GetDataRowLike

    ''' <summary>
    ''' Populate a Data Row matching given key.
    ''' </summary>
    ''' <param name="strfldCookTypeCode">DB Field: fldCookTypeCode, Max length=50, Primary Key.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal strfldCookTypeCode As String) As clsDrCookType

        '-------------------------------------------------------------------------------------------------------------------
        'Default result.
        Dim drResult As clsDrCookType = Nothing

        ' Key lookup inside the given transaction. Returns Nothing when no row has the code. A
        ' Nothing code raises a wrapped error instead, because SqlClient treats it as a parameter
        ' not supplied. stTransaction must belong to scConnection.
        Try
            '...............................................................................................................
            'Sql statement.
            Dim sql As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                                "FROM [CookType] " &
                                "WHERE [fldCookTypeCode] = @fldCookTypeCode"

            'Create command within using block to ensure correct disposal.
            Using scCommand As New SqlClient.SqlCommand(sql, scConnection, stTransaction)

                'Define command timeout.
                scCommand.CommandTimeout = 30

                '-----------------------------------------------------------------------------------------------------------
                'Add parameters.
                scCommand.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)

                'Create adapter within using block to ensure correct disposal.
                Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    'Create data table within using block to ensure correct disposal.
                    Using dt As New clsDtCookType

                        'Call fill method within TableAdapter class.
                        sdAdapter.Fill(dt)

                        '.......................................................................................................
                        'Is at least 1 row returned?
                        If dt.Rows.Count > 0 Then
                            'Yes, get the first row.
                            drResult = dt.Rows(0)
                        End If

                    End Using 'dt

                End Using 'sdAdapter

            End Using 'scCommand
            '...............................................................................................................

        Catch exThreadAbort As Threading.ThreadAbortException

            'Expected error, do not log, just rethrow.
            Throw

        Catch ex As Exception

            'Process unexpected error.
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table """ & "CookType" & """: " & ex.Message, ex)

        End Try
        '-------------------------------------------------------------------------------------------------------------------

        'Return row.
        Return drResult

    End Function 'GetDataRow

#End Region 'Get Data Rows

#End Region 'Methods - Get

End Class 'clsDbCookType
