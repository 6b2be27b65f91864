Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductType

#Region "Shared ""Get"" Methods"

#Region "Single Record Get Methods"
    ''' <summary>
    ''' Every parameter is matched with "=", whatever its type. Use GetDataRowLike for pattern
    ''' matching on strings.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductType
        ' DESCRIPTION:
        ' Gets a single record from the ProductType table.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause.
        '    The variable and column names must be the same in for this to work.
        ' 2) This uses a new connection because this
        '    method only returns a single record. If more than one record was
        '    returned, we would expect to use a shared Dataset in the calling 
        '    routine since a single DataRow cannot be shared between different
        '    calling routines.
        ' 3) Returns a Nothing if there are no records returned.
        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped by the
                    ' general Catch below, with this text after the method prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                ' Two parameters give " WHERE [fldProductTypeActive] = @fldProductTypeActive AND
                ' [ProductExoGroupID] = @ProductExoGroupID". An empty array adds no WHERE at all,
                ' so the whole table is read and the first row is returned.
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before Fill, so the adapter uses it as given and leaves
                ' closing it to the Using block.
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    ' A query running past 30 seconds raises a SqlException, which is wrapped
                    ' below like any other failure.
                    cmdVal.CommandTimeout = 30
                    ' A SqlParameter can belong to only one SqlParameterCollection at a time. The
                    ' objects passed in are added here as they are, so the same instances cannot
                    ' be passed to another query while still attached to this command.
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a datatable
                        Using dtTable As New clsDtProductType
                            ' Fill the datatable
                            daTable.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' The cast relies on clsDtProductType creating its rows as
                                ' clsDrProductType. There is no ORDER BY, so when several rows
                                ' match, which one comes first is not fixed by SQL Server.
                                Return DirectCast(dtTable.Rows(0), clsDrProductType)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure, including the parameter-name check above, a timeout or a bad column
            ' name, reaches the caller as an ApplicationException. The original exception is kept
            ' as InnerException.
            Throw New ApplicationException("clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        ' Reached only when the query ran and matched no row.
        Return Nothing
    End Function

    ''' <summary>
    ''' This works like GetDataRow, except that parameters whose value is a String are compared with
    ''' LIKE. All other parameters are compared with "=".
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrProductType
        ' DESCRIPTION:
        ' Gets a single record from the ProductType table.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause, where Strings are LIKE instead of =.
        '    The variable and column names must be the same in for this to work.
        ' 2) Returns a Nothing if there are no records returned.
        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                If TypeOf objParam.Value Is String Then
                    ' The caller supplies any wildcards inside the string value. For example,
                    ' "@fldProductTypeDescription" with value "Pump%" matches every description
                    ' starting with "Pump", and a value with no wildcard matches like equality.
                    objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Non-string values keep exact matching, so a LIKE search can still be
                    ' narrowed by ID, flag or group.
                    objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                ' An empty array leaves the query unfiltered, and the first row of the table is
                ' returned.
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a datatable
                        Using dtTable As New clsDtProductType
                            ' Fill the datatable
                            daTable.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                Return DirectCast(dtTable.Rows(0), clsDrProductType)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' This overload takes the ID directly, so no parameter array or name check is involved.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intfldProductTypeID As Integer) As clsDrProductType
        ' DESCRIPTION:
        ' Gets a single record from the ProductType table.
        '
        ' NOTES:
        ' 1) This uses the primary key to retrieve the record.
        ' 2) This uses a new connection because this
        '    method only returns a single record. If more than one record was
        '    returned, we would expect to use a shared Dataset in the calling 
        '    routine since a single DataRow cannot be shared between different
        '    calling routines.
        ' 3) Returns a Nothing if there are no records returned.
        Try
            Dim strSQL As String

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    ' AddWithValue infers an int parameter from the Integer argument, which
                    ' matches an integer ID column.
                    cmdVal.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a datatable
                        Using dtTable As New clsDtProductType
                            ' Fill the datatable
                            daTable.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                Return DirectCast(dtTable.Rows(0), clsDrProductType)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataRow: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function
#End Region

#Region "Multiple Record Get Methods - Return DataTable"
    ''' <summary>
    ''' The table is created outside any Using because it is handed back. Disposing it is left to
    ''' the caller. When no rows exist, an empty table is returned, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtProductType
        ' DESCRIPTION:
        ' Gets all records from ProductType table.
        Try
            Dim strSQL As String

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' strOrderBy is placed into the SQL text as it stands, because column names cannot be sent as
    ''' parameters. It must be a valid ORDER BY list, for example "[fldProductTypeOrder],
    ''' [fldProductTypeDescription] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtProductType
        ' DESCRIPTION:
        ' Gets all records from ProductType table sorted by the specified field(s).
        Try
            Dim strSQL As String

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] ORDER BY " & OrderByTerm(strOrderBy)

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This uses the same WHERE rules as GetDataRow, but returns every matching row. No match gives
    ''' an empty table. An empty array returns all rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductType
        ' DESCRIPTION:
        ' Gets records from ProductType table.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause.
        '    The variable and column names must be the same in for this to work.

        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The WHERE clause is built first and ORDER BY is appended after it, as SQL requires.
    ''' Reversing the two appends produces invalid SQL.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductType
        ' DESCRIPTION:
        ' Gets records from ProductType table.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause.
        '    The variable and column names must be the same in for this to work.

        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                ' Filters are always combined with AND. Alternatives joined with OR cannot be
                ' expressed through this parameter array.
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Add ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This uses the same LIKE rules as GetDataRowLike, but returns every matching row instead of
    ''' the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductType
        ' DESCRIPTION:
        ' Gets records from ProductType table, where Strings are LIKE instead of =.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause.
        '    The variable and column names must be the same in for this to work.

        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                If TypeOf objParam.Value Is String Then
                    ' LIKE applies to strings only, so the same parameter array can mix patterns
                    ' with exact numeric or flag filters.
                    objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This combines the LIKE filter with sorting. strOrderBy follows the same rules as in
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductType
        ' DESCRIPTION:
        ' Gets records from ProductType table, where Strings are LIKE instead of =.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause.
        '    The variable and column names must be the same in for this to work.

        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                If TypeOf objParam.Value Is String Then
                    objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                ' With no parameters, the LIKE variant returns all rows in the requested order.
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Add ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This returns a table rather than a row, so callers get an empty table instead of Nothing
    ''' when the ID does not exist.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intfldProductTypeID As Integer) As clsDtProductType
        ' DESCRIPTION:
        ' Gets the records from ProductType table with the specified ID.
        Try
            Dim strSQL As String

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID"

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The sort applies only to the rows matching this one ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intfldProductTypeID As Integer) As clsDtProductType
        ' DESCRIPTION:
        ' Gets the records from ProductType table with the specified ID, sorted by the specified field(s).
        Try
            Dim strSQL As String

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] WHERE [fldProductTypeID] = @fldProductTypeID ORDER BY " & OrderByTerm(strOrderBy)

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    ' The ID is sent as a parameter, and strOrderBy is the only text inserted
                    ' directly into the SQL.
                    cmdVal.Parameters.AddWithValue("@fldProductTypeID", intfldProductTypeID)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datatable and return it
                        Dim dtTemp As New clsDtProductType

                        ' Fill the datatable
                        daTable.Fill(dtTemp)
                        Return dtTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataTable: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Multiple Record Get Methods - Return DataSet"
    ''' <summary>
    ''' This returns the typed DataSet so that its ProductType table can be shared by several
    ''' callers. The caller owns the DataSet and disposes it.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsProductType
        ' DESCRIPTION:
        ' Gets all records from ProductType table.
        Try
            Dim strSQL As String

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datasaet and return it
                        Dim dstTemp As New clsDsProductType

                        ' Fill the dataset
                        daTable.Fill(dstTemp, "ProductType")
                        Return dstTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductType
        ' DESCRIPTION:
        ' Gets all records from ProductType table sorted by the specified field(s).
        Try
            Dim strSQL As String

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType] ORDER BY " & OrderByTerm(strOrderBy)

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datasaet and return it
                        Dim dstTemp As New clsDsProductType

                        ' Fill the dataset
                        daTable.Fill(dstTemp, "ProductType")
                        Return dstTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This filters with the same "=" rules as GetDataTable, but returns the rows inside
    ''' clsDsProductType.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        ' DESCRIPTION:
        ' Gets records from ProductType table.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause.
        '    The variable and column names must be the same in for this to work.

        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datasaet and return it
                        Dim dstTemp As New clsDsProductType

                        ' Fill the dataset
                        daTable.Fill(dstTemp, "ProductType")
                        Return dstTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' strOrderBy is appended after the WHERE clause and must be a valid ORDER BY list, as in
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductType
        ' DESCRIPTION:
        ' Gets records from ProductType table.
        '
        ' NOTES:
        ' 1) Uses the "aspParams" parameters array to build a WHERE clause.
        '    The variable and column names must be the same in for this to work.

        Try
            Dim strSQL As String
            Dim objParam As SqlParameter
            Dim objList As New List(Of String)

            ' Start the SQL command text string
            strSQL = "SELECT [fldProductTypeID], [fldProductTypeDescription], [fldProductTypeActive], [fldProductTypeOrder], [fldProductTypeIsSubOp], [ProductExoGroupID] FROM [ProductType]"

            ' Build the WHERE Clause
            For Each objParam In aspParams
                ' Ensure this is a parameter and not a value
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Append this parameter to our list
                objList.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next

            ' Add WHERE clause to the SQL command text
            If objList.Count > 0 Then
                strSQL &= " WHERE " & Join(objList.ToArray, " AND ")
            End If

            ' Add ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Call the SQL server function
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                ' Each call opens its own connection, and the Using block closes it even when Fill
                ' throws.
                cnDb.Open()
                Using cmdVal As New SqlCommand(strSQL, cnDb)
                    cmdVal.CommandTimeout = 30
                    cmdVal.Parameters.AddRange(aspParams)
                    Using daTable As New SqlDataAdapter(cmdVal)
                        ' Store the results in a new datasaet and return it
                        Dim dstTemp As New clsDsProductType

                        ' Fill the dataset
                        daTable.Fill(dstTemp, "ProductType")
                        Return dstTemp
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#End Region

End Class
