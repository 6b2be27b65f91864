Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.clsDbMethods
Imports PlantControlSystemManager.clsStringMethods

#Region "Class clsDbOrderDetails"
''' <summary>Contains all database routines for the OrderDetails table, such as storing and retrieving records.</summary>
Partial Friend NotInheritable Class clsDbOrderDetails

    ''' <summary>Retrieves a strongly typed 'OrderDetails' table.</summary>
    ''' <param name="aspParams">The parameters it should check for. Example: clsDbOrderDetails.GetDataTableLike(New SqlClient.SqlParameter("@MyParam1", dr("SomeField1")), New SqlClient.SqlParameter("@MyParam2", dr("SomeField2"))). Notice: make sure that each passed parameter has a leading "@".</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' table. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataTable for the given 'OrderDetails'. String parameters are compared with LIKE, all others with =.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtOrderDetails
        ' All failures, including connection errors and a bad parameter name, leave this
        ' method as an ApplicationException. The only exception is a thread abort, which is
        ' rethrown as it is.
        Try
            Dim strSQL As String
            Dim aspListParams As New List(Of String)

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"
            For Each asp In aspParams
                ' This exception is raised inside the Try, so the general catch below wraps it
                ' a second time. Callers see it as the InnerException of an
                ' ApplicationException.
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                ' Only values whose runtime type is String take the LIKE branch. The '%' and
                ' '_' characters in such a value act as wildcards, so a string without them
                ' matches only that exact text.
                If TypeOf (asp.Value) Is String Then
                    ' The column name comes from the parameter name with its '@' removed, so
                    ' the parameter must be named exactly after the column. For example,
                    ' "@fldProductCode" with "AB%" becomes "[fldProductCode] LIKE
                    ' @fldProductCode". Trim also strips trailing '@' characters.
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & asp.ParameterName)
                Else
                    ' Numbers, dates and DBNull.Value get an exact comparison. Under the
                    ' default ANSI_NULLS setting, "= NULL" matches no row, so DBNull cannot be
                    ' used to find empty columns here.
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & asp.ParameterName)
                End If
            Next
            ' Every condition must hold, because they are joined with AND. Two parameters give
            ' "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] LIKE @fldProductCode".
            ' With no parameters there is no WHERE clause, and the whole table is returned.
            If aspListParams.Count > 0 Then strSQL &= " WHERE " & Join(aspListParams.ToArray(), " AND ")

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    ' The value is in seconds. A query that runs longer raises a SqlException,
                    ' which the catch below wraps.
                    Cmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, so their names must
                    ' match the placeholders built in the loop above.
                    Cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        ' The result is assigned before Fill runs. If Fill throws, the catch
                        ' rethrows, so a caller never receives a partly filled table.
                        GetDataTableLike = New clsDtOrderDetails
                        adp.Fill(GetDataTableLike)
                    End Using
                End Using
                ' This Close runs only on success. On an exception, the Using block still
                ' closes the connection when it disposes it.
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception stays available as the InnerException, and its message is
            ' added to this one.
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines GetDataTableLike with a sort. String parameters are compared with LIKE and all
    ''' others with =, and the result is ordered by strOrderBy after it passes CheckOrderBy.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtOrderDetails
        Try
            Dim strSQL As String
            Dim aspListParams As New List(Of String)

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                If TypeOf (asp.Value) Is String Then
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & asp.ParameterName)
                Else
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & asp.ParameterName)
                End If
            Next
            If aspListParams.Count > 0 Then strSQL &= " WHERE " & Join(aspListParams.ToArray(), " AND ")
            ' The ORDER BY is appended after the WHERE clause so that the SQL stays in valid
            ' clause order. The sort text goes through CheckOrderBy because it is inserted
            ' literally.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataTableLikeSort = New clsDtOrderDetails
                        adp.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>Retrieves a strongly typed 'OrderDetails' table.</summary>
    ''' <param name="lngfldOrderID">The value of primary-key field 'OrderID'.</param>
    ''' <param name="strfldProductCode">The value of primary-key field 'ProductCode'.</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' table. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataTable for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataTable(ByVal lngfldOrderID As Long, _
                                        ByVal strfldProductCode As String) As clsDtOrderDetails
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]" & _
                " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    ' These two values select by the fldOrderID and fldProductCode pair. When
                    ' no row matches, the table comes back empty and no exception is raised.
                    Cmd.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    ' A Nothing product code leaves the parameter without a value. SQL Server
                    ' then reports it as not supplied, and that error arrives here wrapped in
                    ' an ApplicationException.
                    Cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataTable = New clsDtOrderDetails
                        adp.Fill(GetDataTable)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>Retrieves a strongly typed 'OrderDetails' table.</summary>
    ''' <param name="strOrderBy">The sort of the query.</param>
    ''' <param name="lngfldOrderID">The value of primary-key field 'OrderID'.</param>
    ''' <param name="strfldProductCode">The value of primary-key field 'ProductCode'.</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' table. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataTable for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal lngfldOrderID As Long, _
                                            ByVal strfldProductCode As String) As clsDtOrderDetails
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]" & _
                " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    Cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataTableSort = New clsDtOrderDetails
                        adp.Fill(GetDataTableSort)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieves a strongly typed 'OrderDetails' dataset.</summary>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataSet() As clsDsOrderDetails
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSet = New clsDsOrderDetails
                        ' Rows land in the dataset table named "OrderDetails". If the dataset
                        ' holds no table by that name, Fill adds a new one with a schema
                        ' inferred from the result.
                        adp.Fill(GetDataSet, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieves a strongly typed 'OrderDetails' dataset.</summary>
    ''' <param name="strOrderBy">The sort of the query.</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsOrderDetails
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSetSort = New clsDsOrderDetails
                        adp.Fill(GetDataSetSort, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieves a strongly typed 'OrderDetails' dataset.</summary>
    ''' <param name="aspParams">The parameters it should check for. Example: clsDbOrderDetails.GetDataSet(New SqlClient.SqlParameter("@DemoParam", 123)). Notice: make sure that each passed parameter has a leading "@".</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim aspListParams As New List(Of String)

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                ' Unlike the Like variants, every parameter here is compared with =, strings
                ' included. A value such as "ABC%" therefore matches only that literal text.
                aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & asp.ParameterName)
            Next
            If aspListParams.Count > 0 Then strSQL &= " WHERE " & Join(aspListParams.ToArray(), " AND ")

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSet = New clsDsOrderDetails
                        adp.Fill(GetDataSet, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>Retrieves a strongly typed 'OrderDetails' dataset.</summary>
    ''' <param name="strOrderBy">The sort of the query.</param>
    ''' <param name="aspParams">The parameters it should check for. Example: clsDbOrderDetails.GetDataSetSort("fldName DESC", New SqlClient.SqlParameter("@DemoParam", 123)). Notice: make sure that each passed parameter has a leading "@".</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim aspListParams As New List(Of String)

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                ' Every parameter is compared with =, as in GetDataSet. Wildcards in string
                ' values are not expanded.
                aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & asp.ParameterName)
            Next
            If aspListParams.Count > 0 Then strSQL &= " WHERE " & Join(aspListParams.ToArray(), " AND ")
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSetSort = New clsDsOrderDetails
                        adp.Fill(GetDataSetSort, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieves a strongly typed 'OrderDetails' dataset.</summary>
    ''' <param name="aspParams">The parameters it should check for. Example: clsDbOrderDetails.GetDataSetLike(New SqlClient.SqlParameter("@DemoParam", "ABC%")). Notice: make sure that each passed parameter has a leading "@".</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'. String parameters are compared with LIKE, all others with =.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim aspListParams As New List(Of String)

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                ' Same rule as in GetDataTableLike: String values use LIKE, and every other
                ' value uses =.
                If TypeOf (asp.Value) Is String Then
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & asp.ParameterName)
                Else
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & asp.ParameterName)
                End If
            Next
            If aspListParams.Count > 0 Then strSQL &= " WHERE " & Join(aspListParams.ToArray(), " AND ")

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSetLike = New clsDsOrderDetails
                        adp.Fill(GetDataSetLike, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines GetDataSetLike with a sort. String parameters are compared with LIKE and all
    ''' others with =, and the rows are ordered by strOrderBy after it passes CheckOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim aspListParams As New List(Of String)

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                If TypeOf (asp.Value) Is String Then
                    ' Same rule as in GetDataTableLike: String values use LIKE, and every
                    ' other value uses =.
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & asp.ParameterName)
                Else
                    aspListParams.Add("[" & asp.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & asp.ParameterName)
                End If
            Next
            If aspListParams.Count > 0 Then strSQL &= " WHERE " & Join(aspListParams.ToArray(), " AND ")
            ' The sort is appended last because ORDER BY must follow the WHERE clause.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSetLikeSort = New clsDsOrderDetails
                        adp.Fill(GetDataSetLikeSort, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieves a strongly typed 'OrderDetails' dataset.</summary>
    ''' <param name="lngfldOrderID">The value of primary-key field 'OrderID'.</param>
    ''' <param name="strfldProductCode">The value of primary-key field 'ProductCode'.</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataSet(ByVal lngfldOrderID As Long, _
                                      ByVal strfldProductCode As String) As clsDsOrderDetails
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]" & _
                " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    Cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSet = New clsDsOrderDetails
                        adp.Fill(GetDataSet, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>Retrieves a strongly typed 'OrderDetails' dataset.</summary>
    ''' <param name="strOrderBy">The sort of the query.</param>
    ''' <param name="lngfldOrderID">The value of primary-key field 'OrderID'.</param>
    ''' <param name="strfldProductCode">The value of primary-key field 'ProductCode'.</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal lngfldOrderID As Long, _
                                          ByVal strfldProductCode As String) As clsDsOrderDetails
        Try
            Dim strSQL As String

            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]" & _
                " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy)

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    Cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetDataSetSort = New clsDsOrderDetails
                        adp.Fill(GetDataSetSort, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Retrieves a record with certain values contained in the given parameters.</summary>
    ''' <param name="lngfldOrderID">The value of primary-key field 'OrderID'.</param>
    ''' <param name="strfldProductCode">The value of primary-key field 'ProductCode'.</param>
    ''' <returns>If succesfull, a strongly typed 'OrderDetails' dataset with the matching record. If unsuccessfull, it will throw an ApplicationException.</returns>
    ''' <remarks>It will attempt first to make a connection, and retrieve a strongly typed DataSet for the given 'OrderDetails'.
    ''' <para>If it cannot establish a connection, it will throw an Exception.</para></remarks>
    Friend Shared Function GetRecord(ByVal lngfldOrderID As Long, _
                                     ByVal strfldProductCode As String) As clsDsOrderDetails
        Try
            Dim strSQL As String

            ' The query and filter are the same as in GetDataSet by key. The result is a
            ' dataset holding zero rows or the matching rows, not a single row object.
            strSQL = _
                "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], " & _
                    "[fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], " & _
                    "[fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], " & _
                    "[fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], " & _
                    "[fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], " & _
                    "[fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]" & _
                " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using Cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    Cmd.CommandTimeout = 30
                    Cmd.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    Cmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using adp As New SqlClient.SqlDataAdapter(Cmd)
                        GetRecord = New clsDsOrderDetails
                        adp.Fill(GetRecord, "OrderDetails")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch eThred As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord, so a failure here can be told apart in logs from
            ' the other methods.
            Throw New ApplicationException("clsDbOrderDetails.GetRecord: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Function


End Class
#End Region
