' Reads rows of the SpecialsProducts table (SpecialID, ProductID, SpecialPrice) into typed row,
' table and data set objects, through shared functions that differ only in filter, sort and return
' shape. A filter comes either from two Int32 keys bound as @SpecialID and @ProductID, or from
' caller-built SqlParameter objects whose names become column names in a WHERE clause joined with
' AND; the Like variants use LIKE for string values. Every sorted variant runs its ORDER BY text
' through CheckOrderByClause before any connection is opened, because that text is concatenated
' into the SQL rather than bound. Each call opens its own connection from
' Connection.RalbetoConnectionString, sets a 15 second command timeout, fills through a
' SqlDataAdapter and disposes everything before returning. Any failure except a thread abort is
' rethrown as an ApplicationException that carries the original as its inner exception.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

#Region "Public Methods"

    ''' <summary>
    ''' Returns the first row that matches every supplied parameter, or Nothing when none match.
    ''' With no parameters the WHERE clause is left out, so the result is the first row of the
    ''' unfiltered table in whatever order the server returns it.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSpecialsProducts
        ' Preset to Nothing so that a query returning no rows gives the caller Nothing instead of
        ' an unassigned result.
        GetDataRowLike = Nothing

        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                ' The column name is taken from the parameter name, so a name without the prefix
                ' is rejected before any SQL runs. The throw lands in this method's own Catch, so
                ' the caller receives it wrapped in a second ApplicationException.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' The runtime type of the value, not the column's type, picks the operator.
                    ' Only a String value gets LIKE, so any wildcard such as % must already be
                    ' inside the value. A Nothing or DBNull value is not a String and takes the =
                    ' branch.
                    If TypeOf sqlParam.Value Is String Then
                        ' Trim removes @ from both ends of the name, so "@SpecialID" yields
                        ' "[SpecialID] LIKE @SpecialID". The value itself stays bound as a
                        ' parameter and is never pasted into the text.
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next
            ' With @SpecialID = 3 and @ProductID = 7, both Int32, the text becomes "... FROM
            ' [SpecialsProducts] WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID".
            ' With an empty parameter array the bare SELECT runs.
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            ' Each call owns a fresh connection. The Using blocks dispose the table, adapter,
            ' command and connection even when Fill throws, so the explicit Close below is reached
            ' only on success.
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    ' The same 15 second limit is used by every query here. A timeout surfaces as
                    ' a SqlException and is wrapped by the general Catch.
                    sqlCommand.CommandTimeout = 15
                    ' AddRange attaches the caller's own parameter objects to this command.
                    ' ADO.NET refuses a SqlParameter that already belongs to another command's
                    ' collection, so each call needs parameter objects not already attached
                    ' elsewhere.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        Using dtSpecialsProducts As New clsRalbetoDtSpecialsProducts
                            sqlAdapt.Fill(dtSpecialsProducts)
                            ' Fill matches result columns to the typed table's columns by name.
                            ' Only row 0 is kept, so when several rows match, which one is
                            ' returned depends on the order the server sends them.
                            If dtSpecialsProducts.Rows.Count > 0 Then
                                GetDataRowLike = dtSpecialsProducts.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Reached only when no exception occurred. On failure, Dispose at End Using closes
                ' the connection instead.
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort passes through unchanged instead of being wrapped by the general
            ' handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also appended
            ' to the new one.
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by both key values and returns the first matching row, or Nothing when there is
    ''' none.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intSpecialID As Int32, _
                                      ByVal intProductID As Int32) As clsRalbetoDrSpecialsProducts
        GetDataRow = Nothing

        Try
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts] " & _
                                    "WHERE [SpecialID] = @SpecialID " & _
                                    "AND [ProductID] = @ProductID"
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Int32 argument, so both keys are
                    ' sent as int parameters and are never formatted into the SQL text.
                    sqlCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    sqlCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        Using dtSpecialsProducts As New clsRalbetoDtSpecialsProducts
                            sqlAdapt.Fill(dtSpecialsProducts)
                            If dtSpecialsProducts.Rows.Count > 0 Then
                                ' The row is taken from a table that the enclosing Using disposes
                                ' on exit. Callers get the row object, not the table that was
                                ' filled.
                                GetDataRow = dtSpecialsProducts.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataRow: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row, unfiltered and unsorted. An empty source table yields an empty typed
    ''' table, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtSpecialsProducts
        Try
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        ' The return value is created just before Fill. If Fill fails, the
                        ' exception leaves through the Catch, so no partly filled table is
                        ' returned.
                        GetDataTable = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole-table read ordered by caller-supplied text. ORDER BY text cannot be bound as a
    ''' parameter, so it is validated first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtSpecialsProducts
        Try
            ' Validation runs before the SQL is built and before any connection is opened. A
            ' rejected clause is wrapped like any other failure.
            CheckOrderByClause(strOrderBy)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts] " & _
                                    "ORDER BY " & strOrderBy
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter: every parameter becomes an = condition whatever its value's type. A
    ''' String value "5%" is therefore compared literally, unlike in GetDataTableLike.
    ''' </summary>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpecialsProducts
        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' Example: @ProductID = 42 adds "[ProductID] = @ProductID". The order of the
                    ' parameters only sets the order of the AND terms.
                    listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTable = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the exact-match filter with a validated ORDER BY. ORDER BY must follow WHERE in the
    ''' statement, which is why the sort text is appended only after the filter loop has finished.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpecialsProducts
        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            ' Checked after the parameter names, so a bad parameter name is reported ahead of a
            ' bad sort clause. Either error stops the call before the connection opens.
            CheckOrderByClause(strOrderBy)
            strSql = strSql & " ORDER BY " & strOrderBy
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the parameterised GetDataTable, except that String values are compared with LIKE.
    ''' Returns every matching row, where GetDataRowLike keeps only the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpecialsProducts
        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' An Int32 value gives = even in this LIKE variant, so key columns can be
                    ' matched exactly alongside pattern-matched ones.
                    If TypeOf sqlParam.Value Is String Then
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableLike = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTableLike)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpecialsProducts
        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    If TypeOf sqlParam.Value Is String Then
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            ' The sort text is appended after the WHERE clause, so it is validated at this point,
            ' still before any connection is opened.
            CheckOrderByClause(strOrderBy)
            strSql = strSql & " ORDER BY " & strOrderBy
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableLikeSort = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Table-shaped counterpart of GetDataRow: the same two-key filter, but every matching row is
    ''' returned in a typed table, which is empty when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intSpecialID As Int32, _
                                        ByVal intProductID As Int32) As clsRalbetoDtSpecialsProducts
        Try
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts] " & _
                                    "WHERE [SpecialID] = @SpecialID " & _
                                    "AND [ProductID] = @ProductID"
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    sqlCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        ' Unlike GetDataRow, no Nothing preset is needed, because the table exists
                        ' on every successful path.
                        GetDataTable = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTable)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Two-key filter with a sort. The sort text is checked before it is concatenated after the AND
    ''' condition.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal intSpecialID As Int32, _
                                            ByVal intProductID As Int32) As clsRalbetoDtSpecialsProducts
        Try
            ' Validation happens before the SQL string is built, so a rejected clause never
            ' reaches the server.
            CheckOrderByClause(strOrderBy)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts] " & _
                                    "WHERE [SpecialID] = @SpecialID " & _
                                    "AND [ProductID] = @ProductID " & _
                                    "ORDER BY " & strOrderBy
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    sqlCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataTableSort = New clsRalbetoDtSpecialsProducts
                        sqlAdapt.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataTable: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed data set whose "SpecialsProducts" table holds every row.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsSpecialsProducts
        Try
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsRalbetoDsSpecialsProducts
                        ' Rows go to the data set table named "SpecialsProducts". If no table has
                        ' that name, the adapter's default MissingSchemaAction adds one instead of
                        ' filling an existing table.
                        sqlAdapt.Fill(GetDataSet, "SpecialsProducts")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sorted whole-table read into a data set. As in GetDataTableSort, validation precedes the
    ''' query.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSpecialsProducts
        Try
            CheckOrderByClause(strOrderBy)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts] " & _
                                    "ORDER BY " & strOrderBy
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsRalbetoDsSpecialsProducts
                        sqlAdapt.Fill(GetDataSetSort, "SpecialsProducts")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter into a data set. An empty parameter array means every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpecialsProducts
        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataSet = New clsRalbetoDsSpecialsProducts
                        ' Uses the same table name as GetDataSet, so every data set method fills
                        ' the same table.
                        sqlAdapt.Fill(GetDataSet, "SpecialsProducts")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter plus a validated sort, returned as a data set. The parameter names are
    ''' checked before the sort text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpecialsProducts
        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            ' ORDER BY follows WHERE, so the sort text is checked and appended only after the
            ' filter has been built.
            CheckOrderByClause(strOrderBy)
            strSql = strSql & " ORDER BY " & strOrderBy
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataSetSort = New clsRalbetoDsSpecialsProducts
                        sqlAdapt.Fill(GetDataSetSort, "SpecialsProducts")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filter into a data set. Each String value must carry its own wildcards, and every other
    ''' value is matched with =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpecialsProducts
        Try
            Dim listWhere As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], " & _
                                        "[ProductID], " & _
                                        "[SpecialPrice] " & _
                                    "FROM [SpecialsProducts]"
            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' As in GetDataRowLike, the value's runtime type chooses between LIKE and =.
                    If TypeOf sqlParam.Value Is String Then
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        listWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next
            If listWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(listWhere.ToArray(), " AND ")
            End If
            Using sqlConnect = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand = New SqlClient.SqlCommand(strSql, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlAdapt = New SqlClient.SqlDataAdapter(sqlCommand)
                        GetDataSetLike = New clsRalbetoDsSpecialsProducts
                        ' Fills the same named table as the other data set methods, so callers
                        ' read results from one place whichever filter was used.
                        sqlAdapt.Fill(GetDataSetLike, "SpecialsProducts")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsProducts.GetDataSet: Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Private Methods"

    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
        ' If() turns Nothing into an empty string, and the + needs at least one character, so a
        ' null or empty clause throws too. Only column names, each with an optional ASC or
        ' DESC, may appear: "[ProductID] DESC, SpecialPrice" passes, while any clause holding a
        ' semicolon, quote, dash or parenthesis is refused.
        If Not Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
            ' Callers invoke this check inside their own Try, so this exception reaches their
            ' callers wrapped in another ApplicationException whose message repeats this one.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

#End Region

End Class
