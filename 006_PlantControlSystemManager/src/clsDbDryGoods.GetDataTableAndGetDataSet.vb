' Reads rows of the DryGoods table through ADO.NET into either a clsDtDryGoods table or a
' clsDsDryGoods set. There are variants for all rows, for one code, for equality filters and for
' LIKE filters on string values, each with or without an ORDER BY. Each parameter-array variant
' turns the names of the SqlParameter objects it receives into the column names of a WHERE clause,
' checks each name with ValidateParameterName, and then binds those same objects to the command,
' so values reach the server as parameters and never as SQL text. Every query method opens its own
' connection from modGlobals.Connection.PcsConnectionString, fills a new result object, and turns
' any failure except a thread abort into an ApplicationException that keeps the original as its
' inner exception. No state is kept between calls.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDryGoods
    ''' <summary>
    ''' Get all rows from the "DryGoods" table. Ordered by parameter
    ''' </summary>
    ''' <returns>A clsDtDryGoods object filled with data</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbDryGoods.clsDtDryGoods

        ' The Try also covers building the query, so an exception raised by ValidateOrderBy is
        ' wrapped the same way as a database error.
        Try
            ' Whatever ValidateOrderBy returns is concatenated after ORDER BY rather than bound,
            ' because SQL parameters carry values and cannot stand for column names; strOrderBy
            ' reaches the command text only through that call.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Each call opens a fresh connection, and the Using block releases it even when Fill
            ' throws; no connection is kept between calls.
            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    ' The timeout is in seconds; a query that runs longer raises a SqlException,
                    ' which the general Catch below wraps.
                    sqlComm.CommandTimeout = 30
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        ' The function name doubles as the return variable. It gets a new empty
                        ' table before Fill, so a query that matches no rows still returns an
                        ' empty table rather than Nothing.
                        GetDataTableSort = New clsDtDryGoods
                        adapter.Fill(GetDataTableSort)
                    End Using
                End Using
                ' Disposal at End Using would also close the connection; if Fill throws, this line
                ' is skipped and disposal alone closes it.
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not turned into an
            ' ApplicationException. This Catch has to stay above the general one, because VB tests
            ' Catch clauses in order and Exception would match it first.
            Throw
        Catch ex As Exception
            ' Wraps everything else, including SqlException and errors from building the query,
            ' prefixing the message and keeping the original as InnerException so callers can
            ' still inspect it.
            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters from the "DryGoods" table
    ''' </summary>
    ''' <returns>A clsDtDryGoods object filled with data</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbDryGoods.clsDtDryGoods

        ' Each SqlParameter does two jobs: its name without the '@' is the column to filter and
        ' its Value is the value to match. A parameter named @fldSupplierCode therefore filters
        ' [fldSupplierCode], and every name must be a DryGoods column or the server rejects the
        ' query.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            ' This is the same ten-column list as every query here, so all overloads fill results
            ' with the same shape.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                ' The '@' check runs first and gives its own message; ValidateParameterName then
                ' rejects any other character outside the word class, which limits what can reach
                ' the SQL text through a name.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                ' ValidateParameterName allows only one '@' followed by word characters, so Trim
                ' strips exactly that leading '@'. For example, @fldDryGoodActive becomes
                ' "[fldDryGoodActive] = @fldDryGoodActive".
                listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' The conditions are joined with AND, so a row must match every parameter.
                ' Example: @fldSupplierCode and @fldDryGoodActive give " WHERE [fldSupplierCode] =
                ' @fldSupplierCode AND [fldDryGoodActive] = @fldDryGoodActive".
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                ' With an empty parameter array there is no WHERE clause and every row is
                ' returned, the same as the unfiltered overloads.
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened only after the WHERE clause is complete, so a rejected
                ' parameter name fails without touching the database.
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataTable = New clsDtDryGoods
                        ' Fill leaves the connection open because it was already open when Fill
                        ' was called; closing it is left to the lines that follow.
                        adapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Same rethrow rule as above: keep this Catch first.
            Throw
        Catch ex As Exception
            ' The original exception, for example a SqlException for an unknown column name, is
            ' available as InnerException.
            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters from the "DryGoods" table, ordered
    ''' </summary>
    ''' <returns>A clsDtDryGoods object filled with data</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
           ByVal ParamArray aspParams() As SqlParameter) As clsDbDryGoods.clsDtDryGoods

        ' Builds the same equality filter as the parameter-array GetDataTable, then adds an ORDER
        ' BY.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                ' A name that lacks the '@' is refused before any SQL is built, so no connection
                ' is opened for it.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                ' Each condition is "[column] = @column", with the column taken from the
                ' parameter's own name.
                listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' The WHERE clause is appended before ORDER BY because SQL requires that clause
                ' order. The text from ValidateOrderBy goes last, so with no parameters the result
                ' is simply the full list sorted.
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere
            'Add order by
            strSQL = strSQL & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataTableSort = New clsDtDryGoods
                        adapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters from the "DryGoods" table
    ''' </summary>
    ''' <returns>A clsDtDryGoods object filled with data</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbDryGoods.clsDtDryGoods

        ' Works like GetDataTable with a parameter array, except that a parameter whose Value is a
        ' String is compared with LIKE. Wildcards in the value are therefore honoured: '%' matches
        ' any run of characters and '_' matches one character. Other values use '='.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. Example: @fldDryGoodDescription with "Flour%" gives
                ' "[fldDryGoodDescription] LIKE @fldDryGoodDescription" and matches descriptions
                ' that start with Flour, while @fldDryGoodActive with True gives
                ' "[fldDryGoodActive] = @fldDryGoodActive".
                If TypeOf sp.Value Is String Then
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    ' Numbers, Booleans, dates, and Nothing or DBNull values are not Strings, so
                    ' they land here and are compared with '='.
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' LIKE and '=' conditions can be mixed in one clause, and they are still ANDed
                ' together.
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataTableLike = New clsDtDryGoods
                        adapter.Fill(GetDataTableLike)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters using wildcards for string values from the "DryGoods" table, ordered
    ''' </summary>
    ''' <returns>A clsDtDryGoods object filled with data</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
           ByVal ParamArray aspParams() As SqlParameter) As clsDbDryGoods.clsDtDryGoods

        ' Combines the LIKE filtering of GetDataTableLike with the ORDER BY of the sort overloads.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                ' To match a string column exactly with this overload, the value must contain no
                ' '%' or '_' characters, because LIKE reads them as patterns. A string without
                ' wildcards matches only the whole value.
                If TypeOf sp.Value Is String Then
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' The filter comes before the sort, so ORDER BY applies only to the rows that pass
                ' the LIKE and '=' tests.
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere
            'Add order by
            strSQL = strSQL & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataTableLikeSort = New clsDtDryGoods
                        adapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Get all rows matching from the "DryGoods" table where field fldDryGoodCode = parameter
    ''' </summary>
    ''' <returns>A clsDtDryGoods object filled with data</returns>
    Friend Shared Function GetDataTable(ByVal strfldDryGoodCode As String) As clsDbDryGoods.clsDtDryGoods

        ' A fixed single-key lookup with no dynamic SQL: the code is bound as @fldDryGoodCode. The
        ' result is a table, which has zero rows when no item has that code.
        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]" & _
            " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    ' The code is bound below with AddWithValue, which takes its SQL type from the
                    ' .NET String and sends it as nvarchar. A Nothing argument leaves the
                    ' parameter without a value, so the server rejects the query and the Catch
                    ' wraps the error.
                    sqlComm.CommandTimeout = 30
                    'Add parameters
                    sqlComm.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataTable = New clsDtDryGoods
                        adapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching from the "DryGoods" table where field fldDryGoodCode = parameter, ordered
    ''' </summary>
    ''' <returns>A clsDtDryGoods object filled with data</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
           ByVal strfldDryGoodCode As String) As clsDbDryGoods.clsDtDryGoods

        ' The order text comes first, then the code. Both are Strings, so swapping the arguments
        ' still compiles. A call with two Strings resolves to this overload rather than the
        ' ParamArray one, which takes SqlParameter objects.
        Try
            ' WHERE and ORDER BY sit in one literal. Only the code is bound; the order text is
            ' concatenated.
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]" & _
            " WHERE [fldDryGoodCode] = @fldDryGoodCode" & _
            " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'Add parameters
                    sqlComm.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataTableSort = New clsDtDryGoods
                        adapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows from "DryGoods" table
    ''' </summary>
    ''' <returns>A clsDsDryGoods object filled with data</returns>
    Friend Shared Function GetDataSet() As clsDsDryGoods

        ' Returns a clsDsDryGoods set instead of a bare table. There is no filter and no ORDER BY,
        ' so row order is whatever the server returns.
        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataSet = New clsDsDryGoods
                        ' The second argument names the target table, so rows go into the set's
                        ' table called "DryGoods". Under the adapter's default schema handling
                        ' that table is added if the set has none, and code reading the result
                        ' should look it up by that name.
                        adapter.Fill(GetDataSet, "DryGoods")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows from "DryGoods" table, ordered
    ''' </summary>
    ''' <returns>A clsDsDryGoods object filled with data</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsDryGoods

        ' Same query as the single-argument GetDataTableSort, filled into a set instead.
        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataSetSort = New clsDsDryGoods
                        ' The table name given to Fill must match the one used by the other set
                        ' overloads, so that callers find the rows in the same place.
                        adapter.Fill(GetDataSetSort, "DryGoods")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters from the "DryGoods" table
    ''' </summary>
    ''' <returns>A clsDsDryGoods object filled with data</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

        ' The set-returning twin of the parameter-array GetDataTable; the WHERE rules and the
        ' name-to-column mapping are identical.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                ' A name such as "fldDryGoodCode" without '@' is refused here. A name like "@fld
                ' Code" passes this check and is then rejected by ValidateParameterName because of
                ' the space.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' With one parameter, Join returns that single condition with no " AND ".
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'Add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataSet = New clsDsDryGoods
                        ' As with every set overload, rows land in the "DryGoods" table of the new
                        ' set.
                        adapter.Fill(GetDataSet, "DryGoods")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters from the "DryGoods" table, ordered
    ''' </summary>
    ''' <returns>A clsDsDryGoods object filled with data</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

        ' Equality filter plus ORDER BY, returning a set; this mirrors the two-argument
        ' parameter-array GetDataTableSort.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' The WHERE clause must precede the ORDER BY that is appended next.
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere
            'Add order by
            strSQL = strSQL & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'Add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataSetSort = New clsDsDryGoods
                        ' A new set is created on each call, so results from earlier calls are
                        ' never merged into it.
                        adapter.Fill(GetDataSetSort, "DryGoods")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters using wildcards for string values, from the "DryGoods" table
    ''' </summary>
    ''' <returns>A clsDsDryGoods object filled with data</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

        ' The set-returning form of GetDataTableLike: a String Value gets LIKE and any other Value
        ' gets '='.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                ' Only the type of Value decides the operator. A String value for a numeric column
                ' would still produce LIKE, and the server then converts the types to compare
                ' them.
                If TypeOf sp.Value Is String Then
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' An empty parameter array yields no WHERE clause, so every row is returned.
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'Add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataSetLike = New clsDsDryGoods
                        adapter.Fill(GetDataSetLike, "DryGoods")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get all rows matching the parameters using wildcards for string values from the "DryGoods" table, ordered
    ''' </summary>
    ''' <returns>A clsDsDryGoods object filled with data</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
           ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

        ' LIKE filtering plus ORDER BY, returning a set; this mirrors GetDataTableLikeSort.
        Dim strSQLWhere As String
        Dim listSQLWhere As New List(Of String)
        Dim sp As SqlParameter

        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

            'add each parameter to an array that will be joined below as the WHERE clause
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ValidateParameterName(sp.ParameterName)
                ' A String value without wildcards matches only the whole value; '%' or '_' inside
                ' it act as patterns.
                If TypeOf sp.Value Is String Then
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    listSQLWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If listSQLWhere.Count > 0 Then
                ' Conditions are ANDed before the sort text is appended, so ORDER BY applies only
                ' to the matching rows.
                strSQLWhere = " WHERE " & Join(listSQLWhere.ToArray, " AND ")
            Else
                strSQLWhere = ""
            End If
            'Add the WHERE clause
            strSQL = strSQL & strSQLWhere
            'Add order by
            strSQL = strSQL & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'Add parameters
                    sqlComm.Parameters.AddRange(aspParams)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataSetLikeSort = New clsDsDryGoods
                        adapter.Fill(GetDataSetLikeSort, "DryGoods")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Get all rows matching from the "DryGoods" table where field "fldDryGoodCode" = parameter
    ''' </summary>
    ''' <returns>A clsDsDryGoods object filled with data</returns>
    Friend Shared Function GetDataSet(ByVal strfldDryGoodCode As String) As clsDsDryGoods

        ' A single-code lookup returning a set; the code is bound as @fldDryGoodCode, and the
        ' set's "DryGoods" table is empty when no item has that code.
        Try
            Dim strSQL As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], [fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]" & _
            " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using sqlConn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlComm As New SqlClient.SqlCommand(strSQL, sqlConn)
                    sqlComm.CommandTimeout = 30
                    'Add parameters
                    sqlComm.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
                    Using adapter As New SqlClient.SqlDataAdapter(sqlComm)
                        GetDataSet = New clsDsDryGoods
                        ' The rows go into the set's "DryGoods" table, the same one the other set
                        ' overloads fill.
                        adapter.Fill(GetDataSet, "DryGoods")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " _
                & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' A parameter name becomes a column name, so it may only hold word characters after the '@'
    ''' </summary>
    Private Shared Sub ValidateParameterName(ByVal strParameterName As String)
        ' In .NET, \w matches letters, digits and underscore, non-ASCII letters included. The
        ' anchors tie the pattern to the start and end, so names such as "@", "@@x", "@a-b" or
        ' "@a]" are rejected.
        If Not Regex.IsMatch(strParameterName, "^@\w+$") Then
            ' This is thrown inside the caller's Try before any connection is opened. The caller's
            ' general Catch then wraps it into a second ApplicationException whose message carries
            ' both texts.
            Throw New ApplicationException("Invalid parameter name. Parameter: " & strParameterName)
        End If
    End Sub


End Class
