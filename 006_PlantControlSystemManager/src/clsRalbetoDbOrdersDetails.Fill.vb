' Reads rows of the OrdersDetails table into a caller's DataSet, always under the table name
' "OrdersDetails", through overloads of Fill, FillSort, FillLike and FillLikeSort. The overloads
' differ in three ways: where the connection comes from, how rows are filtered, and whether an
' ORDER BY is appended. Each overload builds one SELECT text, attaches its parameters and lets a
' SqlDataAdapter run the query and load the rows. The filter is either the fixed pair
' @OrderID/@ProductID or a WHERE clause built from the names of caller-supplied SqlParameters. The
' three overloads without a connection argument open and dispose their own connection; the rest
' use the caller's connection, and some also run inside the caller's transaction.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

    '*********************************************************************************************************************
    'Procedure : FillLikeSort
    '*********************************************************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' This class reads OrdersDetails rows into a DataSet. Every method selects the same
        ' sixteen columns into the same table name, so a column change must be made in all of
        ' them. This overload opens its own connection from Connection.RalbetoConnectionString, builds
        ' the WHERE clause from the parameter names (LIKE for string values, equality otherwise),
        ' then sorts by strOrderBy.
        Try

            Dim strSql As String
            ' Collects one predicate per parameter. They are joined with AND, so a row must
            ' satisfy every parameter to be returned.
            Dim asWhereClause As New List(Of String)

            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            ' The parameter name doubles as the column name. "@OrderItemNote" with the String
            ' value "Box%" becomes "[OrderItemNote] LIKE @OrderItemNote", while "@OrderID" with
            ' the Integer 7 becomes "[OrderID] = @OrderID".
            For Each spParam In aspParams

                ' The check runs before any SQL is sent. Its ApplicationException is caught by the
                ' handler below and wrapped, so callers see it as the inner exception. Trim strips
                ' every leading and trailing '@', so "@@X@" would name column [X] while the SQL
                ' still refers to "@@X@".
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value that is a String at run time takes the LIKE branch. A Char, a
                ' number, a Date or DBNull.Value compares with "=". Under SQL Server's default
                ' ANSI_NULLS setting, "= NULL" matches no row.
                If (TypeOf spParam.Value Is String) Then
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' With no parameters there is no WHERE clause and the whole table is read. With two
            ' parameters the text reads, for example, " WHERE [OrderID] = @OrderID AND
            ' [OrderItemNote] LIKE @OrderItemNote".
            If (asWhereClause.Count > 0) Then strSql &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' The sort text is appended as given and must be a valid ORDER BY list, such as
            ' "[OrderID], [ProductID] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' This overload owns its connection: the Using block disposes it even when Fill
            ' throws, so nothing is left open for the caller to clean up.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' CommandTimeout is in seconds. A query that runs past 15 seconds raises a
                    ' SqlException, which the handler below wraps like any other error.
                    scCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects are attached as they are, not copied.
                    ' ADO.NET refuses to add a parameter that already belongs to another command's
                    ' collection, so each call needs parameter objects that are not attached to
                    ' another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Fill creates the "OrdersDetails" table in the DataSet on first use and
                        ' adds rows to it on later calls. Unless that table has a primary key to
                        ' match rows on, calling twice doubles the rows.
                        sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using
                End Using

                ' Closing here happens before the Using block disposes the connection; dispose
                ' would close it as well.
                scConnection.Close()

            End Using

        Catch odbException As System.Threading.ThreadAbortException

            ' A thread abort is passed up unchanged, so it is not turned into an
            ' ApplicationException by the general handler below.
            Throw

        Catch exError As Exception

            ' Every other failure is wrapped with the original kept as InnerException: a bad
            ' parameter name, a timeout, a bad sort text or a connection error. Callers can tell
            ' the cause only from that inner exception or from the message text.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : Fill
    '*********************************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intOrderID As Integer, ByVal intProductID As Integer)

        Try

            Dim strSql As String

            ' Filters on both key columns at once. If more than one row shares the
            ' OrderID/ProductID pair, all of them are loaded; if none does, the table gets no new
            ' rows.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]" & _
                " WHERE [OrderID] = @OrderID" & _
                " AND [ProductID] = @ProductID"

            ' Like FillLikeSort above, this overload opens a connection from
            ' Connection.RalbetoConnectionString and disposes it at the end of the block.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer arguments. The names
                    ' match the @OrderID and @ProductID placeholders in the SQL text, which is
                    ' required for SQL Server to bind them.
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillSort
    '*********************************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intOrderID As Integer, ByVal intProductID As Integer)

        Try

            Dim strSql As String

            ' Same key filter as the Fill overload above, with the sort text appended after the
            ' WHERE clause. ORDER BY has to come last in the statement.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]" & _
                " WHERE [OrderID] = @OrderID" & _
                " AND [ProductID] = @ProductID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' Opens and disposes its own connection, like the other overloads that take no
            ' connection argument.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using
                End Using

                scConnection.Close()

            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : Fill
    '*********************************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            Dim strSql As String

            ' No WHERE clause, so every row of OrdersDetails is loaded into the DataSet.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            ' The caller owns this connection, and it is neither opened nor disposed here.
            ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, but
            ' leaves an open one open.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Runs on the caller's connection without a transaction. If that connection
                    ' has a pending local transaction, SqlClient rejects the command, so such
                    ' callers need the overload that takes a SqlTransaction.
                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillSort
    '*********************************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            Dim strSql As String

            ' Whole table, sorted. The ORDER BY is part of the fixed text because there is no
            ' WHERE clause for it to follow.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection comes from the caller and stays undisposed. As with the other
            ' caller-connection overloads, Fill opens and closes it only if it was closed.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : Fill
    '*********************************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim asWhereClause As New List(Of String)

            ' Equality-only counterpart of FillLike. Here even String values compare with "=", so
            ' "@OrderItemNote" with "A%" matches only a note that is literally "A%".
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            For Each spParam In aspParams

                ' The leading '@' is required because the column name is taken from the parameter
                ' name with '@' trimmed off.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)

            Next

            ' No parameters gives no WHERE clause, so the whole table is returned.
            If (asWhereClause.Count > 0) Then strSql &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' Parameter names must match the placeholders written into the WHERE clause above,
                ' which holds because both come from the same ParameterName.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillSort
    '*********************************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim asWhereClause As New List(Of String)

            ' Builds the same equality filter as the Fill overload above, then appends the sort.
            ' The WHERE text has to be complete before ORDER BY is added.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)

            Next

            If (asWhereClause.Count > 0) Then strSql &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Appended only after the optional WHERE clause, so the statement keeps the order
            ' SELECT, FROM, WHERE, ORDER BY.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillLike
    '*********************************************************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim asWhereClause As New List(Of String)

            ' Pattern-matching variant on the caller's connection: String values use LIKE, all
            ' other values use "=".
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' With a String value "10%" on "@OrderItemPickInfo", the LIKE predicate matches
                ' any pick info starting with "10". A String without wildcards behaves as an exact
                ' match, apart from LIKE's own escape rules for '[' and '_'.
                If (TypeOf spParam.Value Is String) Then
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' An empty parameter array loads the whole table, as in the other filter-building
            ' overloads.
            If (asWhereClause.Count > 0) Then strSql &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's SqlParameter instances are attached directly, so they must not
                ' already belong to another command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillLikeSort
    '*********************************************************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Pattern filter on the caller's connection, then sorted by strOrderBy. An empty sort text
        ' leaves the rows unsorted.
        Try

            Dim strSql As String
            Dim asWhereClause As New List(Of String)

            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same LIKE/equality choice as FillLike, decided per parameter by the run-time
                ' type of its Value.
                If (TypeOf spParam.Value Is String) Then
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If

            Next

            If (asWhereClause.Count > 0) Then strSql &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' The sort follows the optional WHERE clause. An invalid sort text fails only when the
            ' server runs the query, and the error arrives wrapped in the ApplicationException
            ' below.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : Fill
    '*********************************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer)

        Try

            Dim strSql As String

            ' Key lookup on the caller's connection: same SQL as the self-connecting Fill
            ' overload, but the caller owns the connection.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]" & _
                " WHERE [OrderID] = @OrderID" & _
                " AND [ProductID] = @ProductID"


            ' No transaction is attached here. A connection that carries a pending transaction
            ' must go through one of the overloads that take a SqlTransaction.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillSort
    '*********************************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer)

        Try

            Dim strSql As String

            ' Key lookup plus sort on the caller's connection. The ORDER BY comes after both key
            ' predicates.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]" & _
                " WHERE [OrderID] = @OrderID" & _
                " AND [ProductID] = @ProductID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' The connection is neither opened nor disposed here; Fill handles a closed connection
            ' by opening and closing it around the query.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : Fill
    '*********************************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSql As String

            ' Whole-table read inside the caller's transaction, so it sees that transaction's
            ' uncommitted changes to OrdersDetails.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            ' Passing the transaction is required when the connection has a pending local
            ' transaction. Without it SqlClient throws an InvalidOperationException, which the
            ' handler below would wrap. The transaction must belong to the same connection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillSort
    '*********************************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSql As String

            ' Unfiltered and sorted inside the caller's transaction. Committing or rolling back
            ' stays with the caller.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' Command enlisted in the caller's transaction, as required for a connection that has
            ' one pending.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : Fill
    '*********************************************************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSql As String
            Dim asWhereClause As New List(Of String)

            ' Equality filter inside the caller's transaction. String values compare with "="
            ' here, not LIKE.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            For Each spParam In aspParams

                ' Checked before the command is built. This ApplicationException is wrapped by the
                ' general handler, and the transaction is left as it was.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)

            Next

            If (asWhereClause.Count > 0) Then strSql &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Both the transaction and the caller's parameters are attached to the command. The
            ' parameters must not already belong to another command's collection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

    '*********************************************************************************************************************
    'Procedure : FillSort
    '*********************************************************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter inside the caller's transaction, then sorted by strOrderBy. An empty
        ' sort text leaves the rows unsorted.
        Try

            Dim strSql As String
            Dim asWhereClause As New List(Of String)

            ' The column list is identical in every overload here, so a column change has to be
            ' repeated in each SELECT text.
            strSql = _
                "SELECT [OrderID]" & _
                ", [ProductID]" & _
                ", [OrderItemType]" & _
                ", [ItemUnitPrice]" & _
                ", [ItemQuantity]" & _
                ", [OrderItemWeight]" & _
                ", [ProductPick]" & _
                ", [PriceChangeReason]" & _
                ", [OrderItemWeightBased]" & _
                ", [InPickingList]" & _
                ", [OrderItemNote]" & _
                ", [OrderItemQuantity]" & _
                ", [OrderDetailsID]" & _
                ", [OrderItemPickInfo]" & _
                ", [OrderItemStatusCode]" & _
                ", [OrderItemReady]" & _
                " FROM [OrdersDetails]"

            For Each spParam In aspParams

                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter becomes "[name] = @name", for example "@OrderID" with 12 gives
                ' "[OrderID] = @OrderID", and the predicates are ANDed.
                asWhereClause.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)

            Next

            If (asWhereClause.Count > 0) Then strSql &= " WHERE " & Join(asWhereClause.ToArray(), " AND ")

            ' Appended after the optional WHERE clause so the statement stays in valid clause
            ' order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs inside the caller's transaction on the caller's connection; neither is
            ' committed, closed or disposed here.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    sdaDataAdapter.Fill(dsDataSet, "OrdersDetails")

                End Using
            End Using

        Catch odbException As System.Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            ' The message names "Fill" for every overload, so the inner exception and stack trace
            ' are what identify the overload that failed.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & exError.Message, exError)

        End Try

    End Sub

End Class
