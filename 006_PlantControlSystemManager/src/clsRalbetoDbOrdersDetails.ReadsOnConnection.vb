Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    '''***********************************************************************
    ''' <summary>
    ''' GetDataTable(scConnection, intOrderID, intProductID) returns a 
    ''' clsRalbetoDtOrdersDetails containing data from the OrdersDetails table with the specified values for
    ''' OrderID and ProductID. Throws an ApplicationException containing the tablename, the routine
    ''' name, and the original exception message, if call to database fails.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="intOrderID">Value for parameter "OrderID"</param>
    ''' <param name="intProductID">Value for parameter "ProductID"</param>
    ''' <returns>Filled instance of the clsRalbetoDtOrdersDetails class</returns>
    ''' <remarks>Created by MyGeneration at 7/8/2014, postprocessed at 7/9/2014</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDtOrdersDetails

        ' Fill opens the connection if it is closed and closes it again afterwards; a connection
        ' that is already open is left open. When no row matches, the result is an empty table,
        ' not Nothing.
        Try ' Format the sql select statement.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            ' The command runs for at most 15 seconds. A slower query fails with a SqlException
            ' that the Catch below wraps.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Integer argument, which matches the
                ' integer comparison in the WHERE clause.
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)


                ' Instantiate an SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDtOrdersDetails object.
                    GetDataTable = New clsRalbetoDtOrdersDetails

                    ' Attempt to fill the clsRalbetoDtOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataTable)

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort is not wrapped into an ApplicationException by
            ' the next handler. The runtime re-raises it at the end of any handler regardless.
            Throw
        Catch ex As Exception
            ' Every other failure, including timeouts and SQL errors, reaches the caller as an
            ' ApplicationException with the original exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    '''************************************************************************
    ''' <summary>
    ''' GetDataTableSort(strOrderBy, scConnection, intOrderID, intProductID) returns a sorted
    ''' clsRalbetoDtOrdersDetails containing data from the OrdersDetails table with the specified values for
    ''' OrderID and ProductID. Throws an ApplicationException containing the tablename,
    ''' routine name, and the original exception message, if call to database fails.
    ''' </summary>
    ''' <param name="strOrderBy">Sorting option for database call</param>
    '''<param name="scConnection">SqlConnection to the database</param>
    ''' <param name="intOrderID">Value for parameter "OrderID"</param>
    ''' <param name="intProductID">Value for parameter "ProductID"</param>
    ''' <returns>Filled instance of the clsRalbetoDtOrdersDetails class</returns>
    ''' <remarks>Created by MyGeneration at 7/8/2014, postprocessed at 7/9/2014</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDtOrdersDetails

        ' Same filter as GetDataTable, with the rows for this OrderID and ProductID sorted by
        ' strOrderBy.
        Try ' Format the sql select statement.
            ' GetSafeOrderBy runs while the string is built. An invalid sort expression therefore
            ' throws before any command exists and reaches the caller wrapped like a database
            ' failure.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID ORDER BY " & GetSafeOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)


                ' Instantiate an SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDtOrdersDetails object.
                    GetDataTableSort = New clsRalbetoDtOrdersDetails

                    ' Attempt to fill the clsRalbetoDtOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    '''***********************************************************************
    ''' <summary>
    ''' GetDataSet(scConnection) returns clsRalbetoDsOrdersDetails containing all rows 
    ''' from table OrdersDetails. Throws an ApplicationException containing the tablename, the
    ''' routine name, and the original exception message, if call to database fails.
    ''' </summary>
    '''<param name="scConnection">SqlConnection to the database</param>
    ''' <returns>Filled instance of the clsRalbetoDsOrdersDetails class</returns>
    ''' <remarks>Created by MyGeneration at 7/8/2014, postprocessed at 7/9/2014</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsOrdersDetails

        ' Returns every row of the table. A call to GetDataSet with only a connection binds here,
        ' not to the ParamArray overload, because Visual Basic prefers the overload that needs no
        ' ParamArray expansion.
        Try ' Format the SqlCommand.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            ' When Fill is given a table name, rows go into the data set's OrdersDetails table. If
            ' the data set has no table by that name, Fill adds a new one.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                ' Instantiate an SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSet = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSet, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    '''*********************************************************************************
    ''' <summary>
    ''' GetDataSetSort(strOrderBy, scConnection) returns a sorted clsRalbetoDsOrdersDetails containing all rows 
    ''' from table OrdersDetails. Throws an ApplicationException containing the table name, the
    ''' routine name, and the original exception message, if database call failed. 
    ''' </summary>
    ''' <param name="strOrderBy">Sorting options for database call.</param>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <returns>Filled instance of the clsRalbetoDsOrdersDetails class</returns>
    ''' <remarks>Created by MyGeneration at 7/8/2014, postprocessed at 7/9/2014</remarks>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsOrdersDetails

        ' Returns all rows, sorted; strOrderBy goes through the same check as in the other sorted
        ' overloads.
        Try ' Format the SqlCommand.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] ORDER BY " & GetSafeOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                ' Instantiate an SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSetSort = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSetSort, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' GetDataSet(scConnection, aspParams) returns a clsRalbetoDsOrdersDetails containing a filtered 
    ''' set of rows from table OrdersDetails. Filtering, by means of a "WHERE" clause, is
    ''' specified in the SqlParameter array argument that is passed in. Throws an ApplicationException containing the tablename, the routine name, and the original exception message, 
    ''' if database call failed.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="aspParams">SqlParameter array containing the "WHERE"
    ''' criteria, as well as parameter name, type, and value.</param>
    ''' <returns>Filled instance of the clsRalbetoDsOrdersDetails class</returns>
    ''' <remarks>Created by MyGeneration at 7/8/2014, postprocessed at 7/9/2014</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails

        ' The WHERE clause is built from parameter names alone. Values stay in the SqlParameter
        ' objects and never enter the SQL text.
        Try ' Declare String to be used to build SELECT command.
            Dim strSql As String
            Dim al As New List(Of String)

            ' Format the beginning of the SELECT command.
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            For Each sp As SqlClient.SqlParameter In aspParams
                ' This runs before CheckParameterName so that a missing "@" gets its own message.
                ' CheckParameterName would reject the name as well.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                CheckParameterName(sp.ParameterName)

                ' "@OrderID" becomes "[OrderID] = @OrderID". The column is the parameter name
                ' without its "@", so each parameter name must match a column of OrdersDetails or
                ' the server rejects the query.
                al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' With no parameters no WHERE is added, and every row of the table comes back.
            If al.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter.
                strSql += " WHERE " & Join(al.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                ' The parameter objects that named the columns also supply the values. ADO.NET
                ' allows a SqlParameter in only one parameter collection at a time, so passing
                ' objects still attached to another command raises an error, which the Catch below
                ' wraps.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSet = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSet, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    '''***********************************************************************
    ''' <summary>
    ''' GetDataSetSort(strOrderBy, scConnection, aspParams) sorts and returns a clsRalbetoDsOrdersDetails 
    ''' containing a filtered set of rows from the OrdersDetails Table. Filtering, by means of a 
    ''' "WHERE" clause, is specified in the SqlParameter array argument that is passed in. Throws an 
    ''' ApplicationException containing the tablename, routine name, and the original exception message 
    ''' if call failed. 
    ''' </summary>
    ''' <param name="strOrderBy">Sorting options for database call</param>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="aspParams">SqlParameter array containing the "WHERE"
    ''' criteria, as well as parameter name, type, and value.</param>
    ''' <returns>Filled instance of the clsRalbetoDsOrdersDetails class</returns>
    ''' <remarks>Created by MyGeneration at 7/8/2014, postprocessed at 7/9/2014</remarks>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails

        ' Same filtering as the ParamArray GetDataSet, followed by a checked ORDER BY.
        Try ' Declare String to be used to build SELECT command.
            Dim strSql As String
            Dim al As New List(Of String)

            ' Format the beginning of the SELECT command.
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            For Each sp As SqlClient.SqlParameter In aspParams
                ' A missing "@" is reported separately before the stricter name check.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                CheckParameterName(sp.ParameterName)

                ' The column is the parameter name without "@", compared with "=".
                al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' An empty parameter list leaves out the WHERE, so every row is sorted and returned.
            If al.Count > 0 Then
                strSql += " WHERE " & Join(al.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters.
            strSql = strSql & " ORDER BY " & GetSafeOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                ' Each parameter can belong to only one command's collection at a time.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSetSort = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSetSort, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    '''***********************************************************************
    ''' <summary>
    ''' GetDataSetLike(scConnection, aspParams) returns a clsRalbetoDsOrdersDetails 
    ''' containing a filtered set of rows from the OrdersDetails Table. Filtering, by means of a 
    ''' "WHERE" clause, is specified in the SqlParameter array argument that is passed in. Throws an 
    ''' ApplicationException containing the tablename, routine name, and the original exception message 
    ''' if call failed. 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database</param>
    ''' <param name="aspParams">SqlParameter array containing the "WHERE"
    ''' criteria, as well as parameter name, type, and value.</param>
    ''' <returns>Filled instance of the clsRalbetoDsOrdersDetails class</returns>
    ''' <remarks>Created by MyGeneration at 7/8/2014, postprocessed at 7/9/2014</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails

        ' Same as the ParamArray GetDataSet, except that String values are matched with LIKE.
        Try ' Declare String to be used to build SELECT command.
            Dim strSql As String
            Dim al As New List(Of String)

            ' Format the beginning of the SELECT command.
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                CheckParameterName(sp.ParameterName)

                ' Only String values are compared with LIKE. The caller supplies any % or _
                ' wildcards; without them the pattern must match the whole value. Numbers, dates,
                ' Nothing and DBNull use "=". Under the default ANSI_NULLS setting "= NULL" is
                ' never true, so a null filter returns no rows.
                If TypeOf (sp.Value) Is String Then
                    al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If al.Count > 0 Then
                strSql += " WHERE " & Join(al.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSetLike = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSetLike, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns the rows of OrdersDetails filtered as in GetDataSetLike, with String values matched
    ''' by LIKE and all other values by "=", then sorted by strOrderBy after the sort expression
    ''' passes GetSafeOrderBy. Failures are thrown as an ApplicationException wrapping the original.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                        ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails

        Try ' Declare String to be used to build SELECT command.
            Dim strSql As String
            Dim al As New List(Of String)

            ' Format the beginning of the SELECT command.
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                CheckParameterName(sp.ParameterName)

                ' String values use LIKE with the caller's wildcards. Nothing, DBNull and
                ' non-string values use "=", and "= NULL" matches no rows.
                If TypeOf (sp.Value) Is String Then
                    al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If al.Count > 0 Then
                strSql += " WHERE " & Join(al.ToArray, " AND ")
            End If

            ' The sort is appended after the WHERE clause, as SQL requires.
            strSql = strSql & " ORDER BY " & GetSafeOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSetLikeSort = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSetLikeSort, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    '*********************************************************************************
    '* GetDataSet - by Primary Key
    '**************************************************************************

    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

        ' Integer arguments bind to this overload because they cannot convert to SqlParameter. The
        ' result is an empty data set when no row has this OrderID and ProductID.
        Try ' Format the sql select statement.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)


                ' Instantiate an SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSet = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSet, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Returns the rows with the given OrderID and ProductID in a data set, sorted by strOrderBy.
    ''' The sort text is checked by GetSafeOrderBy before any command is built.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

        Try ' Format the sql select statement.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID ORDER BY " & GetSafeOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)


                ' Instantiate an SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetDataSetSort = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetDataSetSort, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Despite the name, this returns a data set, not a single row. Read its OrdersDetails table,
    ''' which is empty when nothing matches.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

        Try ' Format the sql select statement.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)


                ' Instantiate an SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetRecord = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetRecord, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Exact-match filter built from parameter names as in GetDataSet. Each name must be "@" plus a
    ''' column name, and all conditions must hold. No parameters returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails
        Try
            ' Declare String to be used to build SELECT command.
            Dim strSql As String
            Dim al As New List(Of String)

            ' Format the beginning of the SELECT command.
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            ' Names without "@" or with characters other than letters, digits and underscores
            ' throw before the query runs.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                CheckParameterName(sp.ParameterName)
                al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If al.Count > 0 Then
                strSql += " WHERE " & Join(al.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetRecord = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetRecord, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try
    End Function
    '''*********************************************************************************
    ''' <summary>
    ''' GetRecordLike (scconnection, aspParams) returns a clsRalbetoDsOrdersDetails filled with raw data from the OrdersDetails table
    ''' using the parameters passed in aspParams to filter the result. Throws an 
    ''' ApplicationException containing the inner exception if database call failed. 
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to the database.</param>
    ''' <param name="aspParams">SqlParameter array containing the filter criteria.</param>
    ''' <returns>A clsRalbetoDsOrdersDetails Instance.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersDetails

        ' Same checks as GetRecord, but String values are matched with LIKE, so the caller's % and
        ' _ wildcards apply.
        Try ' Declare String to be used to build SELECT command.
            Dim strSql As String
            Dim al As New List(Of String)

            ' Format the beginning of the SELECT command.
            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                CheckParameterName(sp.ParameterName)

                ' Only the runtime type of Value decides between LIKE and "=", not the parameter's
                ' SqlDbType.
                If TypeOf (sp.Value) Is String Then
                    al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    al.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If al.Count > 0 Then
                strSql += " WHERE " & Join(al.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDsOrdersDetails object.
                    GetRecordLike = New clsRalbetoDsOrdersDetails

                    ' Attempt to fill the clsRalbetoDsOrdersDetails with data connected to the SqlDataAdapter object.
                    sdaAdapter.Fill(GetRecordLike, "OrdersDetails")

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Reads the table with no filter and returns its first row as a clsRalbetoDrOrdersDetails, or
    ''' Nothing when the table is empty. Without ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrOrdersDetails

        ' This stays Nothing when no row is read, and that is what the caller gets for an empty
        ' table.
        Dim dr As clsRalbetoDrOrdersDetails = Nothing

        Try ' Format the SqlCommand.
            Dim strSql As String = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID], [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

            ' The transaction is passed to the command because SqlClient refuses to run a command
            ' on a connection that has a pending local transaction unless the command is enlisted
            ' in it.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout.
                scCommand.CommandTimeout = 15

                ' Instantiate a SqlDataAdapter object using the SqlCommand object.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Instantiate a new clsRalbetoDtOrdersDetails object.
                    Using dt As New clsRalbetoDtOrdersDetails

                        ' Attempt to fill the clsRalbetoDtOrdersDetails with data connected to the SqlDataAdapter object.
                        sdaAdapter.Fill(dt)

                        ' If the table contains at least one row, return the first one
                        ' as a clsRalbetoDrOrdersDetails.
                        If dt.Rows.Count > 0 Then
                            ' The cast holds only if the typed table creates its rows as
                            ' clsRalbetoDrOrdersDetails. Otherwise an InvalidCastException is raised
                            ' and wrapped below.
                            dr = CType(dt.Rows(0), clsRalbetoDrOrdersDetails)
                        End If

                    End Using ' clsRalbetoDtOrdersDetails is disposed of.

                End Using ' SqlDataAdapter is disposed of.

            End Using ' SqlCommand is disposed of.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A failed cast, a timeout or a SQL error all come back as an ApplicationException, so
            ' the caller never receives a partly read row.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

        ' The return happens after the Using blocks close, so it is reached only when no exception
        ' was thrown.
        Return dr
    End Function

    ' Accepts only column names (optionally bracketed or qualified), each optionally followed by ASC or DESC.
    Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String
        ' The pattern checks characters and shape only: one or more names made of word characters,
        ' dots and square brackets, each optionally followed by ASC or DESC in any case, separated
        ' by commas. "OrderID DESC, [OrdersDetails].[ProductID]" passes; "OrderID + 1" fails at
        ' the plus sign. Nothing, an empty string or only spaces also fail, since at least one
        ' name character is required. It does not check that the column exists, so an unknown name
        ' fails on the server instead.
        If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "(?i)^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$") Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' The text is returned unchanged, so the brackets, spacing and case the caller wrote reach
        ' the SQL as written.
        Return strOrderBy
    End Function

    ' Accepts only parameter names made of "@" and word characters.
    Private Shared Sub CheckParameterName(ByVal strParameterName As String)
        ' A name passes only as "@" followed by one or more letters, digits or underscores, e.g.
        ' "@OrderItemStatusCode". The bare name is also spliced into the SQL as a column name, and
        ' this check keeps spaces, quotes and brackets out of the statement text.
        If Not Text.RegularExpressions.Regex.IsMatch(strParameterName, "^@\w+$") Then
            Throw New ApplicationException("Invalid parameter name. Parameter: " & strParameterName)
        End If
    End Sub

End Class
