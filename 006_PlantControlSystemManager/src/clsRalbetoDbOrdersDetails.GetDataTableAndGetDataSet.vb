' Reads rows of the OrdersDetails table through SqlClient and returns them either in a new
' clsRalbetoDtOrdersDetails object or in a new clsRalbetoDsOrdersDetails object, under the table
' name OrdersDetails. Every query method builds the same sixteen-column SELECT and may append a
' WHERE clause and an ORDER BY clause. It then opens a connection from
' Connection.RalbetoConnectionString, runs the command with a 15-second timeout and has a
' SqlDataAdapter fill the result. Filters come from two fixed integer keys, OrderID and ProductID,
' or from caller-supplied SqlParameters whose names double as column names. Sort text always
' passes through ValidateOrderByClause first, and any failure other than a thread abort reaches
' the caller as an ApplicationException wrapping the original error.
Imports PlantControlSystemManager.modGlobals
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    ''' <summary>
    ''' Gatekeeper for every sort string this class splices into SQL text. ORDER BY cannot be
    ''' parameterised, so the text is pattern-checked instead. The check accepts a comma-separated
    ''' list of tokens made of word characters, dots and square brackets, each optionally followed
    ''' by whitespace and ASC or DESC, in any letter case. For example "[OrderID] desc, ProductID"
    ''' passes, while "OrderID;" or "ProductID ASCENDING" fail. It does not check that the named
    ''' columns exist; an unknown column is only rejected by the server when the query runs.
    ''' </summary>
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String

        'ONLY COLUMN NAMES WITH AN OPTIONAL SORT DIRECTION ARE ALLOWED:
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' Nothing is tested before the regex is called, so a null sort string is rejected here
            ' rather than reaching Regex.IsMatch. An empty or all-blank string also fails, because
            ' the pattern needs at least one column character. Every caller invokes this inside
            ' its own Try, so the exception thrown here reaches the outside wrapped in a second
            ' ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The string is returned unchanged, not normalised, so whatever spacing and case the
        ' caller used ends up verbatim after "ORDER BY".
        Return strOrderBy

    End Function

    ''' <summary>
    ''' Filters on any columns the caller names through SqlParameters, using exact equality only,
    ''' and sorts by strOrderBy. Each parameter name minus its "@" becomes a column name in the
    ''' WHERE clause. With no parameters, all rows come back, sorted. Passing two Integers after the
    ''' sort string selects the fixed-key overload further down instead of this one.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersDetails

        Try

            Dim strQuery As String
            ' Collects one condition per parameter so that they can be joined with AND once the
            ' loop ends.
            Dim lstWhereClauses As New List(Of String)

            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                               "[ProductID], " &
                               "[OrderItemType], " &
                               "[ItemUnitPrice], " &
                               "[ItemQuantity], " &
                               "[OrderItemWeight], " &
                               "[ProductPick], " &
                               "[PriceChangeReason], " &
                               "[OrderItemWeightBased], " &
                               "[InPickingList], " &
                               "[OrderItemNote], " &
                               "[OrderItemQuantity], " &
                               "[OrderDetailsID], " &
                               "[OrderItemPickInfo], " &
                               "[OrderItemStatusCode], " &
                               "[OrderItemReady] " &
                        "FROM [OrdersDetails]"

            'ADD WHERE CLAUSES:
            For Each sqlParam In aspParams
                ' The "@" prefix is required because the same name serves both as the placeholder
                ' in the SQL text and, stripped, as the column name. A parameter without it throws
                ' before any connection is opened. If aspParams itself is Nothing, the loop fails
                ' instead, and the general handler below wraps that error too.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' Trim removes "@" from both ends, so a parameter "@ProductID" with value 42
                    ' yields "[ProductID] = @ProductID". The value itself travels only in the
                    ' parameter, never in the text. A name repeated in two parameters produces the
                    ' same condition twice.
                    lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            'ADD WHERE CLAUSES TO QUERY:
            If lstWhereClauses.Count > 0 Then
                ' Example: parameters @OrderID and @ProductID give "... FROM [OrdersDetails] WHERE
                ' [OrderID] = @OrderID AND [ProductID] = @ProductID". The ORDER BY is appended
                ' after this WHERE, which keeps the clauses in the order SQL requires.
                strQuery = strQuery & " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'ADD ORDER BY CLAUSE:
            strQuery = strQuery & " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                ' CommandTimeout is in seconds. A query running longer than 15 seconds raises a
                ' SqlException, which the general handler below wraps.
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' The caller's parameter objects are attached to this command's collection as
                    ' they are. Their names must match the placeholders written into the WHERE
                    ' text above.
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' Assigning to the function name sets the return value. Because the
                        ' connection is already open, Fill runs on it and leaves it open, which is
                        ' why the explicit Close follows. Zero matching rows yields an empty
                        ' result object, not Nothing.
                        GetDataTableSort = New clsRalbetoDtOrdersDetails : daData.Fill(GetDataTableSort)
                    End Using
                End Using
                ' Closes the connection as soon as the adapter is done. When an exception skips
                ' this line, the end of the Using block still disposes and closes the connection.
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This handler comes before the general one because Catch clauses are tried in order.
            ' That keeps a thread abort propagating as-is instead of being wrapped into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including the parameter-name and ORDER BY checks, is rethrown
            ' with the original exception kept as InnerException. Callers see a single exception
            ' type but can still inspect the underlying SqlException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same parameter-driven filter as the equality version, except that string-valued parameters
    ''' are matched with LIKE. The caller therefore controls pattern matching by putting % or _
    ''' wildcards in the value. No ORDER BY is added, so row order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersDetails

        Try

            Dim strQuery As String
            Dim lstWhereClauses As New List(Of String)

            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                               "[ProductID], " &
                               "[OrderItemType], " &
                               "[ItemUnitPrice], " &
                               "[ItemQuantity], " &
                               "[OrderItemWeight], " &
                               "[ProductPick], " &
                               "[PriceChangeReason], " &
                               "[OrderItemWeightBased], " &
                               "[InPickingList], " &
                               "[OrderItemNote], " &
                               "[OrderItemQuantity], " &
                               "[OrderDetailsID], " &
                               "[OrderItemPickInfo], " &
                               "[OrderItemStatusCode], " &
                               "[OrderItemReady] " &
                        "FROM [OrdersDetails]"

            'ADD WHERE CLAUSES:
            For Each sqlParam In aspParams
                ' Same "@" requirement as in the other parameter-driven queries. The placeholder
                ' and the column name both come from this single name.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' The operator is chosen from the runtime type of Value, not from the
                    ' parameter's SqlDbType. A string "%rush%" on "@OrderItemNote" gives
                    ' "[OrderItemNote] LIKE @OrderItemNote", while a string without wildcards
                    ' behaves like an ordinary match.
                    If TypeOf sqlParam.Value Is String Then
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        ' Numbers, dates, booleans, DBNull and Nothing values all take the
                        ' equality form. For example, @OrderID set to 7 yields "[OrderID] =
                        ' @OrderID".
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next

            'ADD WHERE CLAUSES TO QUERY:
            If lstWhereClauses.Count > 0 Then
                ' Mixed parameters are combined with AND, for example "[OrderID] = @OrderID AND
                ' [OrderItemNote] LIKE @OrderItemNote".
                strQuery = strQuery & " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' The parameters are added after the text is fully built; their names must
                    ' still match the placeholders generated in the loop.
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' A new result object is created on every call, so no rows carry over
                        ' between calls.
                        GetDataTableLike = New clsRalbetoDtOrdersDetails : daData.Fill(GetDataTableLike)
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-for-strings filter with a validated sort. The WHERE clause is built first,
    ''' so a parameter missing its "@" is reported before a bad sort string is.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersDetails

        Try

            Dim strQuery As String
            Dim lstWhereClauses As New List(Of String)

            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                               "[ProductID], " &
                               "[OrderItemType], " &
                               "[ItemUnitPrice], " &
                               "[ItemQuantity], " &
                               "[OrderItemWeight], " &
                               "[ProductPick], " &
                               "[PriceChangeReason], " &
                               "[OrderItemWeightBased], " &
                               "[InPickingList], " &
                               "[OrderItemNote], " &
                               "[OrderItemQuantity], " &
                               "[OrderDetailsID], " &
                               "[OrderItemPickInfo], " &
                               "[OrderItemStatusCode], " &
                               "[OrderItemReady] " &
                        "FROM [OrdersDetails]"

            'ADD WHERE CLAUSES:
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' String values use LIKE so the caller can pass wildcard patterns; all other
                    ' value types use equality, exactly as in GetDataTableLike.
                    If TypeOf sqlParam.Value Is String Then
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next

            'ADD WHERE CLAUSES TO QUERY:
            If lstWhereClauses.Count > 0 Then
                ' Both this WHERE text and the ORDER BY appended next are built before the
                ' connection opens. A validation failure therefore never touches the database.
                strQuery = strQuery & " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'ADD ORDER BY CLAUSE:
            strQuery = strQuery & " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' The same caller-supplied parameters that named the columns above now supply
                    ' their values.
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' Rows arrive in the order given by the validated ORDER BY text.
                        GetDataTableLikeSort = New clsRalbetoDtOrdersDetails : daData.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fixed filter on the pair OrderID and ProductID, both matched with equality. The result holds
    ''' only rows having both values, and holds none if no such pair exists.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intOrderID As Integer, _
                                        ByVal intProductID As Integer) As clsRalbetoDtOrdersDetails

        Try

            ' The WHERE clause is fixed here, so no parameter-name checks are needed, unlike in
            ' the ParamArray overloads.
            Dim strQuery As String

            'GET DATA FROM DB:
            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                                     "[ProductID], " &
                                     "[OrderItemType], " &
                                     "[ItemUnitPrice], " &
                                     "[ItemQuantity], " &
                                     "[OrderItemWeight], " &
                                     "[ProductPick], " &
                                     "[PriceChangeReason], " &
                                     "[OrderItemWeightBased], " &
                                     "[InPickingList], " &
                                     "[OrderItemNote], " &
                                     "[OrderItemQuantity], " &
                                     "[OrderDetailsID], " &
                                     "[OrderItemPickInfo], " &
                                     "[OrderItemStatusCode], " &
                                     "[OrderItemReady] " &
                              "FROM [OrdersDetails] " &
                              "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"
            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument. The names must
                    ' match the @OrderID and @ProductID placeholders in the fixed query text.
                    cmdData.Parameters.AddWithValue("@OrderID", intOrderID)
                    cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' The result is a new table object filled with zero or more rows for the
                        ' given key pair.
                        GetDataTable = New clsRalbetoDtOrdersDetails : daData.Fill(GetDataTable)
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrows thread aborts unchanged, as in the other methods.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Same fixed OrderID and ProductID filter, plus a validated sort. The sort string is validated
    ''' while the query text is being concatenated, which happens inside the Try, so a rejected sort
    ''' comes back wrapped in a second ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal intOrderID As Integer, _
                                            ByVal intProductID As Integer) As clsRalbetoDtOrdersDetails

        Try

            ' The query string is assembled in a single expression that ends with the validated
            ' ORDER BY text.
            Dim strQuery As String

            'GET DATA FROM DB:
            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                                     "[ProductID], " &
                                     "[OrderItemType], " &
                                     "[ItemUnitPrice], " &
                                     "[ItemQuantity], " &
                                     "[OrderItemWeight], " &
                                     "[ProductPick], " &
                                     "[PriceChangeReason], " &
                                     "[OrderItemWeightBased], " &
                                     "[InPickingList], " &
                                     "[OrderItemNote], " &
                                     "[OrderItemQuantity], " &
                                     "[OrderDetailsID], " &
                                     "[OrderItemPickInfo], " &
                                     "[OrderItemStatusCode], " &
                                     "[OrderItemReady] " &
                              "FROM [OrdersDetails] " &
                              "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID " &
                              "ORDER BY " & ValidateOrderByClause(strOrderBy)

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' Both keys are bound as typed parameters; only the sort text is spliced into
                    ' the SQL.
                    cmdData.Parameters.AddWithValue("@OrderID", intOrderID)
                    cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' The returned object holds the matching rows in the validated sort order.
                        GetDataTableSort = New clsRalbetoDtOrdersDetails : daData.Fill(GetDataTableSort)
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row of OrdersDetails with no filter and no ORDER BY. The result is filled as a
    ''' set rather than as a single table object.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String

            'GET DATA FROM DB:
            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                                     "[ProductID], " &
                                     "[OrderItemType], " &
                                     "[ItemUnitPrice], " &
                                     "[ItemQuantity], " &
                                     "[OrderItemWeight], " &
                                     "[ProductPick], " &
                                     "[PriceChangeReason], " &
                                     "[OrderItemWeightBased], " &
                                     "[InPickingList], " &
                                     "[OrderItemNote], " &
                                     "[OrderItemQuantity], " &
                                     "[OrderDetailsID], " &
                                     "[OrderItemPickInfo], " &
                                     "[OrderItemStatusCode], " &
                                     "[OrderItemReady] " &
                              "FROM [OrdersDetails]"
            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                ' The command has no parameters because the query text contains no placeholders.
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    Using daData As New SqlDataAdapter(cmdData)
                        ' The two-argument Fill places the rows in a table named "OrdersDetails"
                        ' inside the new set, creating that table if the set does not already have
                        ' one. Code reading the result must use that name.
                        GetDataSet = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSet, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts propagate without wrapping.
            Throw
        Catch ex As Exception
            ' Failures are wrapped with the original exception as InnerException, as in the
            ' table-returning methods.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows in the order given by strOrderBy. The sort text is validated while the
    ''' query text is built, inside the Try, so an invalid sort arrives wrapped like any other
    ''' failure.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String

            'GET DATA FROM DB:
            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                                     "[ProductID], " &
                                     "[OrderItemType], " &
                                     "[ItemUnitPrice], " &
                                     "[ItemQuantity], " &
                                     "[OrderItemWeight], " &
                                     "[ProductPick], " &
                                     "[PriceChangeReason], " &
                                     "[OrderItemWeightBased], " &
                                     "[InPickingList], " &
                                     "[OrderItemNote], " &
                                     "[OrderItemQuantity], " &
                                     "[OrderDetailsID], " &
                                     "[OrderItemPickInfo], " &
                                     "[OrderItemStatusCode], " &
                                     "[OrderItemReady] " &
                              "FROM [OrdersDetails] " &
                              "ORDER BY " & ValidateOrderByClause(strOrderBy)

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    Using daData As New SqlDataAdapter(cmdData)
                        ' Rows go into the set's "OrdersDetails" table in the validated order.
                        GetDataSetSort = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSetSort, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Set-returning counterpart of the parameter-driven equality filter. With no parameters, it
    ''' returns every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String
            Dim lstWhereClauses As New List(Of String)

            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                               "[ProductID], " &
                               "[OrderItemType], " &
                               "[ItemUnitPrice], " &
                               "[ItemQuantity], " &
                               "[OrderItemWeight], " &
                               "[ProductPick], " &
                               "[PriceChangeReason], " &
                               "[OrderItemWeightBased], " &
                               "[InPickingList], " &
                               "[OrderItemNote], " &
                               "[OrderItemQuantity], " &
                               "[OrderDetailsID], " &
                               "[OrderItemPickInfo], " &
                               "[OrderItemStatusCode], " &
                               "[OrderItemReady] " &
                        "FROM [OrdersDetails]"

            'ADD WHERE CLAUSES:
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' A parameter "@OrderItemStatusCode" yields "[OrderItemStatusCode] =
                    ' @OrderItemStatusCode". String values are matched exactly here, not with
                    ' LIKE.
                    lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            'ADD WHERE CLAUSES TO QUERY:
            If lstWhereClauses.Count > 0 Then
                ' Conditions are joined with AND only when at least one parameter was supplied;
                ' otherwise the query keeps no WHERE clause.
                strQuery = strQuery & " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' Results go under the table name "OrdersDetails", the same as in the
                        ' other set-returning methods.
                        GetDataSet = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSet, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Parameter-driven equality filter plus a validated sort, returned as a set. Parameter names
    ''' are checked before the sort string.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String
            Dim lstWhereClauses As New List(Of String)

            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                               "[ProductID], " &
                               "[OrderItemType], " &
                               "[ItemUnitPrice], " &
                               "[ItemQuantity], " &
                               "[OrderItemWeight], " &
                               "[ProductPick], " &
                               "[PriceChangeReason], " &
                               "[OrderItemWeightBased], " &
                               "[InPickingList], " &
                               "[OrderItemNote], " &
                               "[OrderItemQuantity], " &
                               "[OrderDetailsID], " &
                               "[OrderItemPickInfo], " &
                               "[OrderItemStatusCode], " &
                               "[OrderItemReady] " &
                        "FROM [OrdersDetails]"

            'ADD WHERE CLAUSES:
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' Equality only; use GetDataSetLikeSort when string patterns are needed.
                    lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next

            'ADD WHERE CLAUSES TO QUERY:
            If lstWhereClauses.Count > 0 Then
                strQuery = strQuery & " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'ADD ORDER BY CLAUSE:
            strQuery = strQuery & " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' The caller's parameter objects are bound to this command.
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' The set's "OrdersDetails" table receives the filtered rows in sorted
                        ' order.
                        GetDataSetSort = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSetSort, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Set-returning LIKE variant: string-valued parameters are matched as patterns and all others
    ''' with equality. No sort is applied.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String
            Dim lstWhereClauses As New List(Of String)

            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                               "[ProductID], " &
                               "[OrderItemType], " &
                               "[ItemUnitPrice], " &
                               "[ItemQuantity], " &
                               "[OrderItemWeight], " &
                               "[ProductPick], " &
                               "[PriceChangeReason], " &
                               "[OrderItemWeightBased], " &
                               "[InPickingList], " &
                               "[OrderItemNote], " &
                               "[OrderItemQuantity], " &
                               "[OrderDetailsID], " &
                               "[OrderItemPickInfo], " &
                               "[OrderItemStatusCode], " &
                               "[OrderItemReady] " &
                        "FROM [OrdersDetails]"

            'ADD WHERE CLAUSES:
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, so a numeric column
                    ' filtered with a string value is also compared with LIKE.
                    If TypeOf sqlParam.Value Is String Then
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next

            'ADD WHERE CLAUSES TO QUERY:
            If lstWhereClauses.Count > 0 Then
                ' The WHERE text is built the same way as in GetDataTableLike.
                strQuery = strQuery & " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' The matching rows land in the set under "OrdersDetails".
                        GetDataSetLike = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSetLike, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Set-returning LIKE filter combined with a validated sort. This is the most general of the
    ''' set-returning queries.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String
            Dim lstWhereClauses As New List(Of String)

            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                               "[ProductID], " &
                               "[OrderItemType], " &
                               "[ItemUnitPrice], " &
                               "[ItemQuantity], " &
                               "[OrderItemWeight], " &
                               "[ProductPick], " &
                               "[PriceChangeReason], " &
                               "[OrderItemWeightBased], " &
                               "[InPickingList], " &
                               "[OrderItemNote], " &
                               "[OrderItemQuantity], " &
                               "[OrderDetailsID], " &
                               "[OrderItemPickInfo], " &
                               "[OrderItemStatusCode], " &
                               "[OrderItemReady] " &
                        "FROM [OrdersDetails]"

            'ADD WHERE CLAUSES:
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                Else
                    ' String values get LIKE and others get equality. For example, @OrderID = 7
                    ' and @OrderItemNote = "A%" give "[OrderID] = @OrderID AND [OrderItemNote]
                    ' LIKE @OrderItemNote".
                    If TypeOf sqlParam.Value Is String Then
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                    Else
                        lstWhereClauses.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                    End If
                End If
            Next

            'ADD WHERE CLAUSES TO QUERY:
            If lstWhereClauses.Count > 0 Then
                strQuery = strQuery & " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'ADD ORDER BY CLAUSE:
            strQuery = strQuery & " ORDER BY " & ValidateOrderByClause(strOrderBy)

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' Values come from the same parameters that named the columns.
                    cmdData.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' Rows are filled in the validated sort order under the table name
                        ' "OrdersDetails".
                        GetDataSetLikeSort = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSetLikeSort, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Set-returning fixed filter on the pair OrderID and ProductID, both matched with equality.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intOrderID As Integer, _
                                      ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String

            'GET DATA FROM DB:
            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                                     "[ProductID], " &
                                     "[OrderItemType], " &
                                     "[ItemUnitPrice], " &
                                     "[ItemQuantity], " &
                                     "[OrderItemWeight], " &
                                     "[ProductPick], " &
                                     "[PriceChangeReason], " &
                                     "[OrderItemWeightBased], " &
                                     "[InPickingList], " &
                                     "[OrderItemNote], " &
                                     "[OrderItemQuantity], " &
                                     "[OrderDetailsID], " &
                                     "[OrderItemPickInfo], " &
                                     "[OrderItemStatusCode], " &
                                     "[OrderItemReady] " &
                              "FROM [OrdersDetails] " &
                              "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"
            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    cmdData.Parameters.AddWithValue("@OrderID", intOrderID)
                    ' Both keys are bound with AddWithValue, which types them from the Integer
                    ' arguments.
                    cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' The set's "OrdersDetails" table holds zero or more rows for the key
                        ' pair.
                        GetDataSet = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSet, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Set-returning fixed-key filter with a validated sort. Passing two Integers after the sort
    ''' string selects this overload rather than the ParamArray one.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal intOrderID As Integer, _
                                          ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

        Try

            Dim strQuery As String

            'GET DATA FROM DB:
            'START WITH THE BARE BONES SELECT STATEMENT:
            strQuery = "SELECT [OrderID], " &
                                     "[ProductID], " &
                                     "[OrderItemType], " &
                                     "[ItemUnitPrice], " &
                                     "[ItemQuantity], " &
                                     "[OrderItemWeight], " &
                                     "[ProductPick], " &
                                     "[PriceChangeReason], " &
                                     "[OrderItemWeightBased], " &
                                     "[InPickingList], " &
                                     "[OrderItemNote], " &
                                     "[OrderItemQuantity], " &
                                     "[OrderDetailsID], " &
                                     "[OrderItemPickInfo], " &
                                     "[OrderItemStatusCode], " &
                                     "[OrderItemReady] " &
                              "FROM [OrdersDetails] " &
                              "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID " &
                              "ORDER BY " & ValidateOrderByClause(strOrderBy)

            'RETURN DATA SET:
            Using conData As New SqlConnection(Connection.RalbetoConnectionString) : conData.Open()
                Using cmdData As New SqlCommand(strQuery, conData) : cmdData.CommandTimeout = 15
                    ' Only the two keys are parameters; the sort text is already part of the query
                    ' string.
                    cmdData.Parameters.AddWithValue("@OrderID", intOrderID)
                    cmdData.Parameters.AddWithValue("@ProductID", intProductID)
                    Using daData As New SqlDataAdapter(cmdData)
                        ' Rows land in the set under "OrdersDetails" in the validated order.
                        GetDataSetSort = New clsRalbetoDsOrdersDetails : daData.Fill(GetDataSetSort, "OrdersDetails")
                    End Using
                End Using
                conData.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure, including a rejected sort string, is wrapped with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & ex.Message, ex)
        End Try

    End Function

End Class
