Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSize

#Region " GetDataTable Methods "

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
ByVal ParamArray aspParams() As SqlParameter) As clsDtSize
        '===================================================================================================================================
        ' Name:         GetDataTableLikeSort
        ' Arguements:   strOrderBy - The ORDER BY clause
        '               aspParams - An array of SQL parameters 
        '               (The method constructs a dynamic WHERE clause based upon the parameters provided.
        ' Returns:      clsDtSize
        ' Abstract:     Returns a DataTable of Size records as determined by the WHERE clause constructed 
        '               from the Parameters provided, in the specified order.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDtSize
        ' Revisions:    07/26/2012 Version: 2.6.7
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDtSize

        ' The ThreadAbortException handler must stay ahead of the general Exception handler.
        ' Otherwise a thread abort would be wrapped as a data error. Every handler rethrows, so
        ' the method either returns a filled result or throws.
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' The column name comes from the parameter name, so each parameter must be named
                ' after a Size column with a leading '@'. This check runs before any connection is
                ' opened. A name that is not a column passes here and fails at SQL Server.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    ' Only String values get LIKE, so % and _ in the value act as wildcards. For
                    ' example, @fldSizeDescription = "10%" matches every description that starts
                    ' with 10. Trim("@"c) strips the leading '@' to get the column, so
                    ' "@fldSizeDescription" becomes "[fldSizeDescription] LIKE
                    ' @fldSizeDescription".
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value, are compared with =. A DBNull
                    ' value therefore matches no row, because NULL = NULL is not true under SQL
                    ' Server's usual ANSI_NULLS setting.
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            ' With no parameters, the WHERE clause is left out and every row is returned. Several
            ' parameters are joined with AND, so a row must match all of them.
            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")
            ' ValidateOrderBy throws for Nothing or empty text, so this method always needs a
            ' sort. The unsorted Like overloads take none.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Make the connection and fill the DataTable
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    ' The limit is in seconds. A query that runs longer raises a SqlException,
                    ' which the general handler wraps.
                    scCmd.CommandTimeout = 30
                    ' AddRange attaches the caller's own SqlParameter objects rather than copies.
                    ' A SqlParameter can belong to only one command's parameter collection, so
                    ' passing the same objects to a second call throws ArgumentException. Create
                    ' new parameters for each call. The SQL text was built from this same array,
                    ' so every @name in it has a matching parameter.
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        ' When no row matches, the result is an empty clsDtSize, not Nothing.
                        clsRtn = New clsDtSize()
                        sdaDataAdapter.Fill(clsRtn) 'DataTables implicitly convert to clsDtSize
                    End Using
                End Using

                ' Using also closes and disposes the connection when Fill throws. This Close runs
                ' only on the normal path.
                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            ' The original exception is kept as InnerException. Its message is also copied in, so
            ' a caller that shows only Message still sees the SQL Server error.
            Throw New ApplicationException( _
                "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        ' This line is reached only when the Try completed, so clsRtn is always assigned here.
        GetDataTableLikeSort = clsRtn

    End Function
    Friend Shared Function GetDataTable(ByVal lngfldSizeID As Int64) As clsDtSize
        '===================================================================================================================================
        ' Name:         GetDataTable
        ' Arguements:   lngfldSizeID - SQL type "bigint"
        ' Returns:      clsDtSize
        ' Abstract:     Returns a DataTable of Size records for the specified ID.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDtSize
        ' Revisions:    07/26/2012 Version: 2.6.7
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDtSize

        Try
            'Build the SQL
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size] WHERE " & _
                        "[fldSizeID] = @fldSizeID"

            'Make the connection and fill the DataTable
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.BigInt from the Int64 value, which matches the
                    ' bigint column.
                    scCmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        ' An unknown ID gives an empty table, not Nothing.
                        clsRtn = New clsDtSize()
                        sdaDataAdapter.Fill(clsRtn) 'DataTables implicitly convert to clsDtSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataTable = clsRtn

    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
ByVal lngfldSizeID As Int64) As clsDtSize
        '===================================================================================================================================
        ' Name:         GetDataTableSort
        ' Arguements:   strOrderBy - The ORDER BY clause
        '               lngfldSizeID - SQL type "bigint"
        ' Returns:      clsDtSize
        ' Abstract:     Returns a DataTable of Size records for the specified ID in the specified order.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDtSize
        ' Revisions:    11/28/2012 Version: 2.6.8
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDtSize

        Try
            'Build the SQL
            Dim strSQL As String
            ' ValidateOrderBy runs while the string is built, so an invalid sort throws before a
            ' connection is opened.
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size] WHERE " & _
                        "[fldSizeID] = @fldSizeID " & _
                     "ORDER BY " & ValidateOrderBy(strOrderBy)

            'Make the connection and fill the DataTable
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDtSize()
                        sdaDataAdapter.Fill(clsRtn) 'DataTables implicitly convert to clsDtSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataTable: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataTableSort = clsRtn

    End Function

#End Region


#Region " GetDataSet Methods (All)"

    ''' <summary>
    ''' Loads every row with no filter and no sort. Row order is whatever SQL Server returns and can
    ''' differ between calls.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSet
        ' Arguements:   None
        ' Returns:      clsDsSize - A DataSet of all records
        ' Abstract:     Retrieves all records from the database
        ' Calls:        clsDsSize
        ' Revisions:    07/25/2012 Version: 2.6.6
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            'Build the SQL
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        ' The source table name "Size" selects the DataTable in clsRtn that
                        ' receives the rows. If no table of that name exists, Fill adds one, so
                        ' the name must match whatever callers read from the DataSet.
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSet = clsRtn

    End Function
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSetSort
        ' Arguements:   strOrderBy - The ORDER BY clause
        ' Returns:      clsDsSize - A DataSet of all records in the specified order.
        ' Abstract:     Retrieves all records from the database
        ' Calls:        clsDsSize
        ' Revisions:    11/28/2012 Version: 2.6.8 Added SORT
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            'Build the SQL
            Dim strSQL As String

            ' With no WHERE clause, the sort applies to the whole table.
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]" & _
                        " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSetSort = clsRtn

    End Function
    ''' <summary>
    ''' A call with no arguments binds to the parameterless GetDataSet, not to this overload. Both
    ''' return every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSet
        ' Arguements:   aspParams - An array of SQL parameters 
        '               (The method constructs a dynamic WHERE clause based upon the parameters provided.
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records as determined by the WHERE clause constructed 
        '               from the Parameters provided.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize
        ' Revisions:    07/26/2012 Version: 2.6.7
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Unlike the Like overloads, every value here is compared with =. A % or _ in a
                ' string value is matched as a literal character, not a wildcard.
                aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' An empty parameter array leaves out the WHERE clause, so this returns the same rows
            ' as GetDataSet().
            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSet = clsRtn

    End Function
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSetSort
        ' Arguements:   strOrderBy - The ORDER BY clause
        '               aspParams - An array of SQL parameters
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records as determined by the WHERE clause 
        '               constructed from the Parameters provided, in the specified order.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize
        ' Revisions:    07/26/2012 Version: 2.6.7
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Exact match only, as in GetDataSet with parameters. Use GetDataSetLikeSort for
                ' wildcard matching on strings.
                aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")
            ' The sort is validated after the WHERE clause is built but still before the
            ' connection is opened, so a bad sort never reaches the server.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSetSort = clsRtn

    End Function
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSetLike
        ' Arguements:   aspParams - An array of SQL parameters (string values are matched with LIKE)
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records as determined by the WHERE clause 
        '               constructed from the Parameters provided.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize
        ' Revisions:    07/26/2012 Version: 2.6.7
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    ' Same rule as GetDataTableLikeSort: String values use LIKE with wildcards,
                    ' and all other values use =.
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSetLike = clsRtn

    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSetLikeSort
        ' Arguements:   strOrderBy - The ORDER BY clause
        '               aspParams - An array of SQL parameters (string values are matched with LIKE)
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records as determined by the WHERE clause 
        '               constructed from the Parameters provided, in the specified order.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize
        ' Revisions:    07/26/2012 Version: 2.6.7
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    ' Same rule as GetDataTableLikeSort. A parameter with a DBNull value still
                    ' goes through = and so matches no row.
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")
            ' Required here as in the other Sort overloads. Empty or Nothing throws.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSetLikeSort = clsRtn

    End Function

    Friend Shared Function GetDataSet(ByVal lngfldSizeID As Int64) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSet
        ' Arguements:   lngfldSizeID - SQL type "bigint"
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records for the specified ID.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize
        ' Revisions:    07/26/2012 Version: 2.6.7
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            'Build the SQL
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size] WHERE " & _
                        "[fldSizeID] = @fldSizeID"

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    ' An unknown ID leaves the "Size" table empty rather than returning Nothing.
                    scCmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSet = clsRtn

    End Function
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldSizeID As Int64) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetDataSetSort
        ' Arguements:   strOrderBy - The ORDER BY clause
        '               lngfldSizeID - SQL type "bigint"
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records for the specified ID in the specified order.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize
        ' Revisions:    11/28/2012 Version: 2.6.8 Added SORT
        '               02/27/2014 Version 3.0.4

        Dim clsRtn As clsDsSize

        Try
            'Build the SQL
            Dim strSQL As String
            ' ValidateOrderBy runs while the string is built, before any connection is opened.
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size] WHERE " & _
                        "[fldSizeID] = @fldSizeID" & _
                     " ORDER BY " & ValidateOrderBy(strOrderBy)

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw ' 101

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataSet: Error retrieving data from table ""Size"": " & ex.Message, ex) ' 101

        Finally

        End Try

        GetDataSetSort = clsRtn

    End Function

#End Region


#Region " GetRecord Methods "

    Friend Shared Function GetRecord(ByVal lngfldSizeID As Int64) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetRecord
        ' Arguements:   lngfldSizeID - SQL type "bigint"
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records for the specified ID.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize

        Dim clsRtn As clsDsSize

        Try
            'Build the SQL
            Dim strSQL As String
            ' Same query and result shape as GetDataSet(Int64). The DataSet table is named "Size"
            ' as well.
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size] WHERE " & _
                        "[fldSizeID] = @fldSizeID"

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddWithValue("@fldSizeID", lngfldSizeID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetRecord: Error retrieving data from table ""Size"": " & ex.Message, ex)

        End Try

        GetRecord = clsRtn

    End Function
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetRecord
        ' Arguements:   aspParams - An array of SQL parameters 
        '               (The method constructs a dynamic WHERE clause based upon the parameters provided.
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records as determined by the WHERE clause constructed 
        '               from the Parameters provided.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize

        Dim clsRtn As clsDsSize

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Exact match only, so % and _ in string values are literal. GetRecordLike is the
                ' wildcard form.
                aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters, the WHERE clause is left out and every row is returned.
            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetRecord: Error retrieving data from table ""Size"": " & ex.Message, ex)

        End Try

        GetRecord = clsRtn

    End Function
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSize
        '===================================================================================================================================
        ' Name:         GetRecordLike
        ' Arguements:   aspParams - An array of SQL parameters (string values are matched with LIKE)
        ' Returns:      clsDsSize
        ' Abstract:     Returns a DataSet of Size records as determined by the WHERE clause constructed 
        '               from the Parameters provided.
        ' Calls:        modGlobals.Connection.PcsConnectionString
        '               clsDsSize

        Dim clsRtn As clsDsSize

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                If TypeOf sp.Value Is String Then
                    ' Only String values get LIKE with wildcards. Other values, including
                    ' DBNull.Value, use = and so DBNull matches nothing.
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")

            'Make the connection and fill the DataSet
            Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConn.Open()
                Using scCmd As New SqlCommand(strSQL, scConn)
                    scCmd.CommandTimeout = 30
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                        clsRtn = New clsDsSize()
                        sdaDataAdapter.Fill(clsRtn, "Size") 'DataSets implicitly convert to clsDsSize
                    End Using
                End Using

                scConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetRecord: Error retrieving data from table ""Size"": " & ex.Message, ex)

        End Try

        GetRecordLike = clsRtn

    End Function

#End Region


#Region " GetDataRow Methods "

    ''' <summary>
    ''' Uses the caller's connection. This method never closes or disposes it, so its lifetime stays
    ''' with the caller.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrSize
        '===================================================================================================================================
        ' Name:         GetDataRow
        ' Arguements:   scConnection - An open SQL connection
        ' Returns:      clsDrSize - The first Size record, or Nothing if there is none
        ' Abstract:     Retrieves the first Size record using the connection provided.
        ' Calls:        clsDtSize

        Dim clsRtn As clsDrSize = Nothing

        Try
            'Build the SQL
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Fill the DataTable using the passed connection
            Using scCmd As New SqlCommand(strSQL, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                    Using dtSize As New clsDtSize()
                        ' Fill opens the connection if it is closed and returns it to its earlier
                        ' state afterward. Every row of the table is loaded even though only the
                        ' first is kept.
                        sdaDataAdapter.Fill(dtSize)
                        ' No rows gives Nothing. There is no ORDER BY, so SQL does not define
                        ' which row is first. With several rows, the row returned can vary between
                        ' calls.
                        If dtSize.Rows.Count > 0 Then
                            clsRtn = CType(dtSize.Rows(0), clsDrSize)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " & ex.Message, ex)

        End Try

        GetDataRow = clsRtn

    End Function
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
ByVal ParamArray aspParams() As SqlParameter) As clsDrSize
        '===================================================================================================================================
        ' Name:         GetDataRow
        ' Arguements:   scConnection - An open SQL connection
        '               aspParams - An array of SQL parameters 
        '               (The method constructs a dynamic WHERE clause based upon the parameters provided.
        ' Returns:      clsDrSize - The first matching Size record, or Nothing if there is none
        ' Abstract:     Retrieves the first Size record as determined by the WHERE clause constructed 
        '               from the Parameters provided, using the connection provided.
        ' Calls:        clsDtSize

        Dim clsRtn As clsDrSize = Nothing

        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                        "[fldSizeID], [fldSizeDescription], [fldSizeActive], [fldSizeValue] " & _
                     "FROM [Size]"

            'Append the WHERE clause based upon the passed parameters
            Dim aListWhere As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' Exact match only. A % or _ in a string value is matched literally.
                aListWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters, every row is loaded and only the first is returned.
            If aListWhere.Count > 0 _
                    Then strSQL &= " WHERE " & Join(aListWhere.ToArray, " AND ")

            'Fill the DataTable using the passed connection
            Using scCmd As New SqlCommand(strSQL, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCmd)
                    Using dtSize As New clsDtSize()
                        ' Fill opens the connection if it is closed and restores its state
                        ' afterward. The caller keeps ownership of the connection.
                        sdaDataAdapter.Fill(dtSize)
                        ' Nothing when no row matches. Without ORDER BY, the first of several
                        ' matches is not a defined row.
                        If dtSize.Rows.Count > 0 Then
                            clsRtn = CType(dtSize.Rows(0), clsDrSize)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not treat a ThreadAbortException as an error.
            'Statements in the Finally block will still be executed.
            Throw

        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbSize.GetDataRow: Error retrieving data from table ""Size"": " & ex.Message, ex)

        End Try

        GetDataRow = clsRtn

    End Function

#End Region


    ''' <summary>
    ''' The ORDER BY text cannot be passed as a SqlParameter, so it is spliced into the SQL and must
    ''' pass this pattern first. The pattern accepts one or more column names, each with an optional
    ''' ASC or DESC. "[fldSizeValue] DESC, fldSizeID" passes. Anything with a semicolon, quote,
    ''' parenthesis or dash throws. Nothing becomes an empty string here, and empty text fails too
    ''' because the pattern needs at least one character. Column names are not checked against the
    ''' table, so an unknown column fails only at SQL Server.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        'Allow only column names, brackets, dots, commas, spaces and sort directions
        If Not Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
            ' Every caller calls this inside its Try, so this exception reaches callers wrapped in
            ' that caller's "Error retrieving data" ApplicationException, with this one as
            ' InnerException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

End Class
