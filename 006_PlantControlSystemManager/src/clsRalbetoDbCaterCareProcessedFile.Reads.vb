' Reads rows of the CaterCareProcessedFile table into a new typed DataTable or DataSet, filtered
' by primary key, by equality on caller-supplied parameters, or by LIKE on string-valued
' parameters, with optional sorting. Each read method builds one SELECT of the same five columns,
' adds a WHERE clause built from the parameter names and an ORDER BY that ValidateOrderBy has
' checked, then opens its own connection and fills the result through a SqlDataAdapter with a
' 15-second command timeout. No state is shared between calls, because every connection, command
' and adapter is created and disposed inside the call. Any failure surfaces as an
' ApplicationException that wraps the original, including a rejected sort expression or a
' parameter name without its '@'. A thread abort passes through unwrapped.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile

    '**************************************************************************************
    '** Method: GetDataTableSort
    ''' <summary>
    ''' Gets DataTable Sorted
    ''' </summary>
    ''' <param name="strOrderBy">Order By Colum</param>
    ''' <param name="aspParams">Parameters Filter</param>
    ''' <returns>clsRalbetoDtCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtCaterCareProcessedFile

        ' Filters by equality on each supplied parameter and sorts by a validated column list. The
        ' result is returned as a typed DataTable rather than a DataSet.
        Dim strSql As String
        Dim dt As clsRalbetoDtCaterCareProcessedFile

        Try
            Dim astrCriteria As New List(Of String)
            Dim sp As SqlParameter

            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            ' Each parameter becomes one test whose column is the parameter name with its '@'
            ' stripped. A parameter named "@Supplier" gives "[Supplier] = @Supplier", so the text
            ' after the '@' must name a column of CaterCareProcessedFile for the query to run. The
            ' value never enters the SQL text; it travels only as the parameter.
            For Each sp In aspParams
                ' Requiring the '@' makes the placeholder in the SQL and the parameter's own name
                ' identical, so ADO.NET can bind them. A bad name throws here before any
                ' connection opens, and the general catch below wraps it again.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' With no parameters the list stays empty and no WHERE is written, so every row comes
            ' back. Two parameters "@FileType" and "@Supplier" give "WHERE [FileType] = @FileType
            ' AND [Supplier] = @Supplier".
            If astrCriteria.Count > 0 Then
                strSql = strSql & " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' ValidateOrderBy throws for Nothing or an empty string, so a Sort method always needs
            ' at least one column name. It runs before the connection opens, so a bad sort costs
            ' no database round trip.
            strSql = strSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Using disposes the connection even when Fill throws, so the explicit Close below
            ' only runs on the success path.
            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    ' A query running longer than 15 seconds raises a SqlException, which the
                    ' general catch turns into an ApplicationException.
                    cm.CommandTimeout = 15
                    ' The caller's own parameter objects are added. ADO.NET refuses a SqlParameter
                    ' that already sits in another command's collection, so pass fresh parameter
                    ' objects on each call.
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        ' The table is created just before Fill. If Fill fails, the catch throws,
                        ' so the Return below is never reached with an unassigned variable.
                        dt = New clsRalbetoDtCaterCareProcessedFile
                        ' The connection is already open, so Fill leaves it open and the Using
                        ' block closes it. A query that matches nothing yields an empty table, not
                        ' Nothing.
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The bare Throw keeps the abort and its stack unchanged. Without this earlier catch,
            ' the general handler would wrap it into an ApplicationException.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the table name.
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return dt

    End Function


    '**************************************************************************************
    '** Method: GetDataTableLike
    ''' <summary>
    ''' Gets DataTable LIKE
    ''' </summary>
    ''' <param name="aspParams">Parameters Filter</param>
    ''' <returns>clsRalbetoDtCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Shared Function GetDataTableLike( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtCaterCareProcessedFile

        ' Uses the same filter loop as GetDataTableLikeSort but has no ORDER BY, so row order is
        ' whatever the server returns.
        Dim strSql As String
        Dim dt As clsRalbetoDtCaterCareProcessedFile

        Try
            Dim astrCriteria As New List(Of String)
            Dim sp As SqlParameter

            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' String values use LIKE, so the caller supplies the wildcards. "@Supplier" with
                ' value "Acme%" gives "[Supplier] LIKE @Supplier" and matches every supplier
                ' beginning with Acme. A value that is not a String, including Nothing or
                ' DBNull.Value, takes the "=" branch.
                If TypeOf sp.Value Is String Then
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            ' If no parameters are passed, this returns the whole table, as GetDataSet() does.
            If astrCriteria.Count > 0 Then
                strSql = strSql & " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    ' Because the SQL only names the placeholders, each parameter's type and size
                    ' come from how the caller built it.
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtCaterCareProcessedFile
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort is not wrapped like other failures.
            Throw

        Catch ex As Exception
            ' The message text and the inner exception together give the reason for the failure.
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return dt

    End Function

    '**************************************************************************************
    '** Method: GetDataTableLikeSort
    ''' <summary>
    ''' Gets DataTable LIKE Sorted
    ''' </summary>
    ''' <param name="strOrderBy">Order By Colum</param>
    ''' <param name="aspParams">Parameters Filter</param>
    ''' <returns>clsRalbetoDtCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtCaterCareProcessedFile

        ' Combines the LIKE/equality filter of GetDataTableLike with the validated sort. WHERE is
        ' appended before ORDER BY, the order SQL requires.
        Dim strSql As String
        Dim dt As clsRalbetoDtCaterCareProcessedFile

        Try
            Dim astrCriteria As New List(Of String)
            Dim sp As SqlParameter

            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The type test is made per parameter, so one call can mix both forms. "@FileType"
                ' = 3 and "@Identifier" = "%42" give "[FileType] = @FileType AND [Identifier] LIKE
                ' @Identifier".
                If TypeOf sp.Value Is String Then
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If astrCriteria.Count > 0 Then
                strSql = strSql & " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' A sort of "Identifier DESC" appends " ORDER BY Identifier DESC" after any WHERE
            ' clause.
            strSql = strSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    ' Binding happens after the SQL text is final, so every placeholder written
                    ' above has its parameter here.
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtCaterCareProcessedFile
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return dt

    End Function

    '**************************************************************************************
    '** Method: GetDataTable
    ''' <summary>
    ''' Gets DataTable by Primary Key
    ''' </summary>
    ''' <param name="intProcessedFileID">Primery Key</param>
    ''' <returns>clsRalbetoDtCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Shared Function GetDataTable( _
         ByVal  intProcessedFileID as int32) _
         As clsRalbetoDtCaterCareProcessedFile

        ' The query text is fixed, with the key as its only parameter, so nothing from the caller
        ' is concatenated into the SQL.
        Dim strSql As String
        Dim dt As clsRalbetoDtCaterCareProcessedFile

        Try
            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    ' AddWithValue infers SqlDbType.Int from the Int32 argument. A key with no row
                    ' gives an empty table rather than Nothing or an error.
                    cm.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)

                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtCaterCareProcessedFile
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        ' The caller checks the row count to tell whether the key exists.
        Return dt

    End Function

    '**************************************************************************************
    '** Method: GetDataTableSort
    ''' <summary>
    ''' Gets DataTable by Primary Key
    ''' </summary>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <param name="intProcessedFileID">Primery Key</param>
    ''' <returns>clsRalbetoDtCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy as String, _
         ByVal  intProcessedFileID as int32) _
          As clsRalbetoDtCaterCareProcessedFile

        Dim strSql As String
        Dim dt As clsRalbetoDtCaterCareProcessedFile

        Try
            ' The sort is validated while the string is built, so an invalid sort throws before
            ' the connection opens. The ORDER BY only affects the result when more than one row
            ' carries the same ID.
            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    ' The key parameter is bound the same way as in GetDataTable.
                    cm.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)

                    Using da As New SqlDataAdapter(cm)
                        dt = New clsRalbetoDtCaterCareProcessedFile
                        da.Fill(dt)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return dt

    End Function

    '**************************************************************************************
    '** Method: GetDataSet
    ''' <summary>
    ''' Gets DataSet
    ''' </summary>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSet() _
        As clsRalbetoDsCaterCareProcessedFile

        ' Has no filter or sort, so every row of the table is loaded into a new DataSet.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        ' Passing a source table name makes Fill put the rows in the DataSet table
                        ' named "CaterCareProcessedFile", creating that table if the DataSet lacks
                        ' it. The typed DataSet's table must carry this name for its typed members
                        ' to see the rows.
                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The GetDataSet overloads and the Sort and Like methods that build a DataSet share
            ' this message prefix.
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetDataSetSort
    ''' <summary>
    ''' Gets DataSet Sorted
    ''' </summary>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String) _
        As clsRalbetoDsCaterCareProcessedFile

        ' Loads the whole table in the validated order, for example "FileType, Supplier DESC".
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            ' ValidateOrderBy is called inside the Try, so an invalid sort reaches the caller
            ' wrapped with the "Error retrieving data" prefix.
            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetDataSet
    ''' <summary>
    ''' Gets DataSet
    ''' </summary>
    ''' <param name="aspParams">Parameters Filter</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSet( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsCaterCareProcessedFile

        ' This is the DataSet counterpart of the equality filter. String values are compared with
        ' "=", so a '%' in a value is matched literally, not as a wildcard.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            Dim astrCriteria As New List(Of String)
            Dim sp As SqlParameter

            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The column comes from the name only, as in GetDataTableSort, for example
                ' "@Disposition" becomes "[Disposition] = @Disposition".
                astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            ' With zero parameters this returns the same rows as GetDataSet().
            If astrCriteria.Count > 0 Then
                strSql = strSql & " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        ' The filled table keeps the same "CaterCareProcessedFile" name as in the
                        ' unfiltered overload, so callers read the rows the same way.
                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetDataSetSort
    ''' <summary>
    ''' Gets DataSet Sorted
    ''' </summary>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <param name="aspParams">Parameters Filter</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsCaterCareProcessedFile

        ' Filters by equality and sorts, placing the rows in the DataSet's CaterCareProcessedFile
        ' table.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            Dim astrCriteria As New List(Of String)
            Dim sp As SqlParameter

            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If astrCriteria.Count > 0 Then
                strSql = strSql & " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' The WHERE clause, if any, is already complete here, so ORDER BY is always last in
            ' the statement.
            strSql = strSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    ' Every '@' name written into the criteria has its matching parameter bound
                    ' here.
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetDataSetLike
    ''' <summary>
    ''' Gets DataSet LIKE
    ''' </summary>
    ''' <param name="aspParams">Parameters Filter</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSetLike( _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsCaterCareProcessedFile

        ' Uses LIKE for string values and "=" otherwise, and returns a DataSet in server order.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            Dim astrCriteria As New List(Of String)
            Dim sp As SqlParameter

            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. A number held in a String,
                ' such as "42", is compared with LIKE.
                If TypeOf sp.Value Is String Then
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If astrCriteria.Count > 0 Then
                strSql = strSql & " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        ' Rows go into the DataSet table named "CaterCareProcessedFile", as in the
                        ' other DataSet readers.
                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetDataSetLikeSort
    ''' <summary>
    ''' Gets DataSet LIKE
    ''' </summary>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <param name="aspParams">Parameters Filter</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsCaterCareProcessedFile

        ' Uses the mixed LIKE/equality filter and validated sort of GetDataTableLikeSort, but
        ' fills a DataSet.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            Dim astrCriteria As New List(Of String)
            Dim sp As SqlParameter

            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' A value of "%" alone matches every non-null entry in that column.
                If TypeOf sp.Value Is String Then
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    astrCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If astrCriteria.Count > 0 Then
                strSql = strSql & " WHERE " & Join(astrCriteria.ToArray, " AND ")
            End If

            ' As in the other Sort methods, the text that ValidateOrderBy returns is appended
            ' exactly as the caller wrote it.
            strSql = strSql & " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15
                    cm.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetDataSet
    ''' <summary>
    ''' Gets DataSet by Primary Key
    ''' </summary>
    ''' <param name="intProcessedFileID">Primery Key</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSet( _
         ByVal  intProcessedFileID as int32) _
         As clsRalbetoDsCaterCareProcessedFile

        ' Reads by primary key into a DataSet. The query and result match GetRecord.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    ' If nothing matches, the DataSet still holds its table, with zero rows.
                    cm.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetDataSetSort
    ''' <summary>
    ''' Gets DataSet by Primary Key
    ''' </summary>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <param name="intProcessedFileID">Primery Key</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Overloads Shared Function GetDataSetSort( _
         ByVal strOrderBy as String, _
         ByVal  intProcessedFileID as int32) _
          As clsRalbetoDsCaterCareProcessedFile

        ' Reads by key with a validated sort. Apart from building a DataSet, it matches the
        ' DataTable overload with the same signature.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    ' The key is bound after the sort is validated and the connection opened.
                    cm.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: GetRecord
    ''' <summary>
    ''' Gets DataSet by Primary Key
    ''' </summary>
    ''' <param name="intProcessedFileID">Primery Key</param>
    ''' <returns>clsRalbetoDsCaterCareProcessedFile</returns>
    ''' <remarks>
    ''' </remarks>
    '**************************************************************************************
    Friend Shared Function GetRecord( _
         ByVal  intProcessedFileID as int32) _
         As clsRalbetoDsCaterCareProcessedFile

        ' Runs the same query and fill as GetDataSet(Int32). Only the method name in the error
        ' message differs.
        Dim strSql As String
        Dim ds As clsRalbetoDsCaterCareProcessedFile

        Try
            strSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"

            Using cn As New SqlConnection(Connection.RalbetoConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 15

                    cm.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)

                    Using da As New SqlDataAdapter(cm)
                        ds = New clsRalbetoDsCaterCareProcessedFile

                        ' A missing key leaves the table empty, so callers check its row count
                        ' before reading a row.
                        da.Fill(ds, "CaterCareProcessedFile")
                    End Using
                End Using
                cn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: Error retrieving data from table ""CaterCareProcessedFile"": " & ex.Message, ex)
        End Try

        Return ds

    End Function

    '**************************************************************************************
    '** Method: ValidateOrderBy
    ''' <summary>
    ''' Accepts only a list of the table's columns, each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">Sort field</param>
    ''' <returns>The sort clause</returns>
    '**************************************************************************************
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        ' Each list item is optional whitespace, then one of the five selected columns with
        ' optional square brackets, then optionally whitespace and ASC or DESC. Any other column
        ' or SQL text fails the match.
        Const strColumn As String = "\s*\[?(ProcessedFileID|FileType|Supplier|Identifier|Disposition)\]?(\s+(ASC|DESC))?\s*"

        ' Nothing is replaced with an empty string so Regex.IsMatch gets a value. The empty string
        ' then fails the pattern, since at least one column is required.
        Dim strValue As String = If(strOrderBy, "")

        ' Both ends are anchored and items repeat after commas, with case ignored. "supplier desc,
        ' [FileType]" passes. "Supplier, Name" fails at Name, and "Supplier," fails on the
        ' trailing comma. "Supplier DESC ASC" fails because only one direction may follow a
        ' column.
        If Not Regex.IsMatch(strValue, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
            ' The rejected text goes into the message. The calling method's catch then wraps this
            ' exception in its own ApplicationException.
            Throw New ApplicationException("Invalid sort expression: " & strValue)
        End If

        ' The value is returned unchanged, not rebuilt from the match, so spacing, case and
        ' brackets reach the ORDER BY exactly as the caller wrote them.
        Return strValue

    End Function

End Class
