' Builds and runs SQL against the OrdersDetails table, and filters rows already loaded into the
' typed OrdersDetails table. Callers build SqlParameter objects with the Param and LikeParam
' helpers and pass them to FillLike, FillLikeSort, Delete or the Lookup functions. Each of those
' turns a parameter name into a column test, so "@OrderID" becomes a condition on OrderID. The
' Fill methods add rows to the DataSet table named "OrdersDetails". The Delete overloads either
' open their own connection from Connection.RalbetoConnectionString or run on the caller's
' connection and optional transaction.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region "Public methods (retrieving data)"


    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim pspParam As SqlParameter
            Dim strSql As String
            Dim aryWhere As New List(Of String)

            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick]" & _
                     ", [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID]" & _
                     ", [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady]" & _
                     " FROM [OrdersDetails]"

            For Each pspParam In aspParams
                ' The column name is taken from the parameter name, so the name must start with
                ' '@' to serve as both column and placeholder. Trim strips '@' from both ends, so
                ' "@OrderID" becomes "[OrderID]".
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pspParam.ParameterName)
                ' The branch depends on the runtime value, not on SqlDbType. A string from a plain
                ' Param helper still gets LIKE, which acts as an exact match unless the text holds
                ' wildcard characters. A DBNull value from a nullable helper takes the = branch.
                If TypeOf pspParam.Value Is String Then
                    aryWhere.Add("[" + pspParam.ParameterName.Trim("@"c) + "] LIKE " + pspParam.ParameterName)
                Else
                    aryWhere.Add("[" + pspParam.ParameterName.Trim("@"c) + "] = " + pspParam.ParameterName)
                End If
            Next

            ' WHERE is added only when there is at least one condition, because "WHERE" with
            ' nothing after it is invalid SQL.
            If aryWhere.Count > 0 Then
                strSql += " WHERE " + Join(aryWhere.ToArray(), " AND ")
            End If

            ' The caller's connection and transaction are reused. If the connection has an active
            ' local transaction, it must be passed here or the command will not run.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Timeout is in seconds.
                scCommand.CommandTimeout = 15
                ' The same parameter objects are attached, so their names must match the
                ' placeholders written into the WHERE clause. A SqlParameter held by one command's
                ' collection cannot be added to another, so build fresh parameters for each call.
                scCommand.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(scCommand)
                    ' Fill appends to the "OrdersDetails" table in the DataSet, creating it if
                    ' absent, and keeps rows already there. If that table has a primary key,
                    ' incoming rows with a matching key refresh the existing rows instead of
                    ' duplicating them. A closed connection is opened for the fill and closed
                    ' again afterwards.
                    daData.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' The abort is caught separately so it is not wrapped in an ApplicationException below
            ' and mistaken for a data error.
            Throw
        Catch ex As Exception
            ' The original exception stays reachable through InnerException, and its message is
            ' appended for logging.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Same filter as FillLike, plus a sort. strOrderBy is appended to the SQL text verbatim, so it
    ''' must be a valid ORDER BY list, for example "[OrderID], [ProductID] DESC". An empty string
    ''' leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim pspParam As SqlParameter
            Dim strSql As String
            Dim aryWhere As New List(Of String)

            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick]" & _
                     ", [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID]" & _
                     ", [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady]" & _
                     " FROM [OrdersDetails]"

            ' Same condition building as FillLike; the filter must be in place before the ORDER BY
            ' text is appended below.
            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pspParam.ParameterName)
                If TypeOf pspParam.Value Is String Then
                    aryWhere.Add("[" + pspParam.ParameterName.Trim("@"c) + "] LIKE " + pspParam.ParameterName)
                Else
                    aryWhere.Add("[" + pspParam.ParameterName.Trim("@"c) + "] = " + pspParam.ParameterName)
                End If
            Next

            If aryWhere.Count > 0 Then
                strSql += " WHERE " + Join(aryWhere.ToArray(), " AND ")
            End If

            ' The sort text passes through OrderByTerm and always comes after any WHERE clause, so
            ' this step has to stay after the filter is built.
            strSql += " ORDER BY " + OrderByTerm(strOrderBy)

            ' As in FillLike, the caller's connection and transaction carry the query, and the
            ' parameters go in as given.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daData As New SqlDataAdapter(scCommand)
                    daData.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the rows whose OrderID and ProductID both equal the arguments, the same pair the
    ''' Delete overloads use. Whatever the table holds for that pair is appended, possibly nothing.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSql As String

            strSql = "SELECT [OrderID], [ProductID], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick]" & _
                     ", [PriceChangeReason], [OrderItemWeightBased], [InPickingList], [OrderItemNote], [OrderItemQuantity], [OrderDetailsID]" & _
                     ", [OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady]" & _
                     " FROM [OrdersDetails]" & _
                     " WHERE [OrderID] = @OrderID" & _
                     " AND [ProductID] = @ProductID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so both values are
                ' sent as int.
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using daData As New SqlDataAdapter(scCommand)
                    daData.Fill(dsDataSet, "OrdersDetails")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Public methods (deleting data)"


    ''' <summary>
    ''' Deletes the rows for one OrderID/ProductID pair on a connection it opens and disposes
    ''' itself. The delete therefore stands on its own and cannot take part in a caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intOrderID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSql As String

            strSql = "DELETE FROM [OrdersDetails]" & _
                     " WHERE [OrderID] = @OrderID" & _
                     " AND [ProductID] = @ProductID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' ExecuteNonQuery requires an open connection, so the connection is opened before
                ' the command runs.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                    scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    ' The affected-row count is discarded, so deleting a pair that does not exist
                    ' completes without error.
                    scCommand.ExecuteNonQuery()
                End Using

                ' If an exception is thrown, Close is skipped, but leaving the Using block still
                ' disposes the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the rows that match all given parameters, on its own connection. Unlike FillLike,
    ''' every condition uses =, so a LikeParam value is compared literally, percent signs included.
    ''' With no parameters no WHERE clause is added, and every row of the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim pspParam As SqlParameter
            Dim strSql As String
            Dim aryWhere As New List(Of String)

            strSql = "DELETE FROM [OrdersDetails]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                For Each pspParam In aspParams
                    If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pspParam.ParameterName)
                    ' For example, ParamOrderID(7) becomes "[OrderID] = @OrderID" whatever the
                    ' value's type.
                    aryWhere.Add("[" + pspParam.ParameterName.Trim("@"c) + "] = " + pspParam.ParameterName)
                Next

                If aryWhere.Count > 0 Then
                    strSql += " WHERE " + Join(aryWhere.ToArray(), " AND ")
                End If

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The names added here must match the placeholders built in the loop above.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Pair delete on a caller-owned connection, which must already be open. The command has no
    ''' transaction, so it fails if the connection has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intOrderID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSql As String

            strSql = "DELETE FROM [OrdersDetails]" & _
                     " WHERE [OrderID] = @OrderID" & _
                     " AND [ProductID] = @ProductID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Parameter-based delete on the caller's open connection, without a transaction. All
    ''' conditions use =, and an empty parameter list deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim pspParam As SqlParameter
            Dim strSql As String
            Dim aryWhere As New List(Of String)

            strSql = "DELETE FROM [OrdersDetails]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pspParam.ParameterName)
                aryWhere.Add("[" + pspParam.ParameterName.Trim("@"c) + "] = " + pspParam.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSql += " WHERE " + Join(aryWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Transactional pair delete: the rows are only gone for good once the caller commits
    ''' stTransaction, and a rollback keeps them.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderID As Integer, ByVal intProductID As Integer)
        Try
            Dim strSql As String

            strSql = "DELETE FROM [OrdersDetails]" & _
                     " WHERE [OrderID] = @OrderID" & _
                     " AND [ProductID] = @ProductID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Transactional parameter-based delete. Conditions use =, and with no parameters every row in
    ''' the table is deleted when the caller commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim pspParam As SqlParameter
            Dim strSql As String
            Dim aryWhere As New List(Of String)

            strSql = "DELETE FROM [OrdersDetails]"

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pspParam.ParameterName)
                aryWhere.Add("[" + pspParam.ParameterName.Trim("@"c) + "] = " + pspParam.ParameterName)
            Next

            If aryWhere.Count > 0 Then
                strSql += " WHERE " + Join(aryWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Delete: Error deleting data from table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Friend methods (working with data structure)"

    ''' <summary>
    ''' Searches rows already in memory, not the database. Each parameter becomes a DataColumn
    ''' expression, the expressions are joined with AND and passed to DataTable.Select. The first
    ''' match is returned, or Nothing if none match.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtOrdersDetails, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersDetails
        Dim pspParam As SqlParameter
        Dim adrRows() As clsRalbetoDrOrdersDetails
        Dim aryWhere As New List(Of String)

        Try
            For Each pspParam In aspParams
                ' Substring(1) removes only the leading '@', so "@OrderID" names the column
                ' OrderID. No brackets are added here, unlike the SQL methods.
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pspParam.ParameterName)
                If TypeOf pspParam.Value Is String Then
                    ' Single quotes are doubled so they do not end the literal; the value it's
                    ' becomes 'it''s'.
                    aryWhere.Add(pspParam.ParameterName.Substring(1) + " = '" + CStr(pspParam.Value).Replace("'", "''") + "'")
                ElseIf TypeOf pspParam.Value Is Boolean Then
                    ' CStr gives True or False, which the expression syntax reads as boolean
                    ' literals.
                    aryWhere.Add(pspParam.ParameterName.Substring(1) + " = " + CStr(CBool(pspParam.Value)))
                ElseIf TypeOf pspParam.Value Is DateTime Then
                    ' Expression dates must sit between # marks and are written month first with
                    ' the invariant format, whatever the current culture.
                    aryWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pspParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pspParam.Value))
                ElseIf IsNumeric(pspParam.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator, so 12.5 is
                    ' written "12.5" even under a culture that uses a comma. Strings were already
                    ' taken by the first branch, so IsNumeric only sees non-string values here.
                    aryWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pspParam.ParameterName.Substring(1) + " = {0}", pspParam.Value))
                ElseIf TypeOf pspParam.Value Is System.Guid Then
                    ' A Guid is compared through its quoted text form.
                    aryWhere.Add(pspParam.ParameterName.Substring(1) + " = '" + pspParam.Value.ToString + "'")
                Else
                    ' Any other type stops the lookup, including DBNull from the nullable Param
                    ' helpers. The exception is rewrapped by the catch below.
                    Throw New ApplicationException("Cannot select by data type '" + pspParam.Value.GetType().ToString + "' on field [" + pspParam.ParameterName.Substring(1) + "]")
                End If
            Next

            ' An empty parameter list gives an empty filter, for which Select returns every row.
            ' The DirectCast works only if the returned array's element type is the typed row
            ' class; otherwise the cast throws and is reported through the catch.
            adrRows = DirectCast(dtTable.Select(String.Join(" AND ", aryWhere.ToArray())), clsRalbetoDrOrdersDetails())

            ' Select returns an empty array when nothing matches, so the Length test decides the
            ' Nothing result.
            If (adrRows Is Nothing OrElse adrRows.Length = 0) Then
                Return Nothing
            Else
                ' With several matches, only the first in Select's order is returned and the rest
                ' are ignored.
                Return adrRows(0)
            End If
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.LookupDataRowFromTable: Error filtering data in table ""OrdersDetails"": " + ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Applies the same filter rules as LookupDataRowFromTable but returns every match, copied into
    ''' a new table of the same typed class. dtTable itself is not changed.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtOrdersDetails, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersDetails
        Dim pspParam As SqlParameter
        Dim adrRows() As clsRalbetoDrOrdersDetails
        Dim drRow As clsRalbetoDrOrdersDetails
        Dim dtResult As clsRalbetoDtOrdersDetails
        Dim aryWhere As New List(Of String)

        Try
            ' The result table is created before filtering, so a filter with no matches returns an
            ' empty table rather than Nothing.
            dtResult = New clsRalbetoDtOrdersDetails()

            For Each pspParam In aspParams
                If Not pspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + pspParam.ParameterName)
                If TypeOf pspParam.Value Is String Then
                    aryWhere.Add(pspParam.ParameterName.Substring(1) + " = '" + CStr(pspParam.Value).Replace("'", "''") + "'")
                ElseIf TypeOf pspParam.Value Is Boolean Then
                    aryWhere.Add(pspParam.ParameterName.Substring(1) + " = " + CStr(CBool(pspParam.Value)))
                ElseIf TypeOf pspParam.Value Is DateTime Then
                    aryWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, pspParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pspParam.Value))
                ElseIf IsNumeric(pspParam.Value) Then
                    aryWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, pspParam.ParameterName.Substring(1) + " = {0}", pspParam.Value))
                ElseIf TypeOf pspParam.Value Is System.Guid Then
                    aryWhere.Add(pspParam.ParameterName.Substring(1) + " = '" + pspParam.Value.ToString + "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" + pspParam.Value.GetType().ToString + "' on field [" + pspParam.ParameterName.Substring(1) + "]")
                End If
            Next

            adrRows = DirectCast(dtTable.Select(String.Join(" AND ", aryWhere.ToArray())), clsRalbetoDrOrdersDetails())

            If (Not adrRows Is Nothing) Then
                For Each drRow In adrRows
                    ' ImportRow copies each row's values and row state into dtResult. Edits to the
                    ' returned rows therefore do not reach dtTable.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.LookupDataTableFromTable: Error filtering data in table ""OrdersDetails"": " + ex.Message, ex)
        End Try

        ' Reached only when no exception escaped, so callers get either a table or an exception.
        Return dtResult
    End Function


    ''' <summary>
    ''' Builds an explicitly typed int parameter. Its name is turned into the OrderID condition by
    ''' FillLike, the Delete overloads and the Lookup functions, so it must match the column name.
    ''' </summary>
    Friend Shared Function ParamOrderID(ByVal intOrderID As Int32) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderID"
        pspParam.SqlDbType = SqlDbType.Int
        pspParam.Value = intOrderID

        Return pspParam
    End Function

    ''' <summary>
    ''' Int parameter for the ProductID column, built the same way as ParamOrderID.
    ''' </summary>
    Friend Shared Function ParamProductID(ByVal intProductID As Int32) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@ProductID"
        pspParam.SqlDbType = SqlDbType.Int
        pspParam.Value = intProductID

        Return pspParam
    End Function

    ''' <summary>
    ''' Holds the plain value without wildcards. FillLike still compares it with LIKE because the
    ''' value is a string.
    ''' </summary>
    Friend Shared Function ParamOrderItemType(ByVal strOrderItemType As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemType"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = strOrderItemType

        Return pspParam
    End Function

    ''' <summary>
    ''' Wraps the escaped text in % on both sides, so FillLike matches it anywhere in OrderItemType.
    ''' The Delete overloads use = instead and would compare the % signs literally.
    ''' </summary>
    Friend Shared Function LikeParamOrderItemType(ByVal strOrderItemType As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemType"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = "%" + EscapeLikeWildcards(strOrderItemType) + "%"

        Return pspParam
    End Function

    ''' <summary>
    ''' The decimal is sent as SqlDbType.Money; quantity and weight below use the same type.
    ''' </summary>
    Friend Shared Function ParamItemUnitPrice(ByVal decItemUnitPrice As Decimal) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@ItemUnitPrice"
        pspParam.SqlDbType = SqlDbType.Money
        pspParam.Value = decItemUnitPrice

        Return pspParam
    End Function

    Friend Shared Function ParamItemQuantity(ByVal decItemQuantity As Decimal) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@ItemQuantity"
        pspParam.SqlDbType = SqlDbType.Money
        pspParam.Value = decItemQuantity

        Return pspParam
    End Function

    Friend Shared Function ParamOrderItemWeight(ByVal decOrderItemWeight As Decimal) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemWeight"
        pspParam.SqlDbType = SqlDbType.Money
        pspParam.Value = decOrderItemWeight

        Return pspParam
    End Function

    ''' <summary>
    ''' Bit parameter. In the Lookup functions a Boolean value is written as True or False.
    ''' </summary>
    Friend Shared Function ParamProductPick(ByVal blnProductPick As Boolean) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@ProductPick"
        pspParam.SqlDbType = SqlDbType.Bit
        pspParam.Value = blnProductPick

        Return pspParam
    End Function

    Friend Shared Function ParamPriceChangeReason(ByVal strPriceChangeReason As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@PriceChangeReason"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = strPriceChangeReason

        Return pspParam
    End Function

    ''' <summary>
    ''' Contains-style LIKE value for PriceChangeReason, meant for FillLike and FillLikeSort.
    ''' </summary>
    Friend Shared Function LikeParamPriceChangeReason(ByVal strPriceChangeReason As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@PriceChangeReason"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = "%" + EscapeLikeWildcards(strPriceChangeReason) + "%"

        Return pspParam
    End Function

    Friend Shared Function ParamOrderItemWeightBased(ByVal blnOrderItemWeightBased As Boolean) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemWeightBased"
        pspParam.SqlDbType = SqlDbType.Bit
        pspParam.Value = blnOrderItemWeightBased

        Return pspParam
    End Function

    Friend Shared Function ParamInPickingList(ByVal blnInPickingList As Boolean) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@InPickingList"
        pspParam.SqlDbType = SqlDbType.Bit
        pspParam.Value = blnInPickingList

        Return pspParam
    End Function

    Friend Shared Function ParamOrderItemNote(ByVal strOrderItemNote As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemNote"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = strOrderItemNote

        Return pspParam
    End Function

    ''' <summary>
    ''' Contains-style LIKE value for OrderItemNote, used the same way as the other LikeParam
    ''' helpers.
    ''' </summary>
    Friend Shared Function LikeParamOrderItemNote(ByVal strOrderItemNote As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemNote"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = "%" + EscapeLikeWildcards(strOrderItemNote) + "%"

        Return pspParam
    End Function

    ''' <summary>
    ''' Nothing is turned into DBNull.Value, so the parameter is sent as SQL NULL rather than having
    ''' no value. The Lookup functions reject DBNull, so give them a real value.
    ''' </summary>
    Friend Shared Function ParamOrderItemQuantity(ByVal decOrderItemQuantity As System.Nullable(Of Decimal)) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemQuantity"
        pspParam.SqlDbType = SqlDbType.Money
        If decOrderItemQuantity Is Nothing Then
            pspParam.Value = DBNull.Value
        Else
            pspParam.Value = decOrderItemQuantity
        End If

        Return pspParam
    End Function

    ''' <summary>
    ''' Nullable int parameter; Nothing becomes DBNull.Value, as in ParamOrderItemQuantity.
    ''' </summary>
    Friend Shared Function ParamOrderDetailsID(ByVal intOrderDetailsID As System.Nullable(Of Int32)) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderDetailsID"
        pspParam.SqlDbType = SqlDbType.Int
        If intOrderDetailsID Is Nothing Then
            pspParam.Value = DBNull.Value
        Else
            pspParam.Value = intOrderDetailsID
        End If

        Return pspParam
    End Function

    ''' <summary>
    ''' A Nothing string becomes DBNull.Value; any other string, empty included, is sent as given.
    ''' </summary>
    Friend Shared Function ParamOrderItemPickInfo(ByVal strOrderItemPickInfo As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemPickInfo"
        pspParam.SqlDbType = SqlDbType.VarChar
        If strOrderItemPickInfo Is Nothing Then
            pspParam.Value = DBNull.Value
        Else
            pspParam.Value = strOrderItemPickInfo
        End If

        Return pspParam
    End Function

    ''' <summary>
    ''' Contains-style LIKE value for OrderItemPickInfo; unlike ParamOrderItemPickInfo, there is no
    ''' DBNull handling.
    ''' </summary>
    Friend Shared Function LikeParamOrderItemPickInfo(ByVal strOrderItemPickInfo As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemPickInfo"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = "%" + EscapeLikeWildcards(strOrderItemPickInfo) + "%"

        Return pspParam
    End Function

    ''' <summary>
    ''' A Nothing status code is sent as SQL NULL through DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamOrderItemStatusCode(ByVal strOrderItemStatusCode As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemStatusCode"
        pspParam.SqlDbType = SqlDbType.VarChar
        If strOrderItemStatusCode Is Nothing Then
            pspParam.Value = DBNull.Value
        Else
            pspParam.Value = strOrderItemStatusCode
        End If

        Return pspParam
    End Function

    ''' <summary>
    ''' Contains-style LIKE value for OrderItemStatusCode, for FillLike and FillLikeSort.
    ''' </summary>
    Friend Shared Function LikeParamOrderItemStatusCode(ByVal strOrderItemStatusCode As String) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemStatusCode"
        pspParam.SqlDbType = SqlDbType.VarChar
        pspParam.Value = "%" + EscapeLikeWildcards(strOrderItemStatusCode) + "%"

        Return pspParam
    End Function

    ''' <summary>
    ''' Nullable Boolean parameter; Nothing becomes DBNull.Value, and any other value is sent as a
    ''' bit.
    ''' </summary>
    Friend Shared Function ParamOrderItemReady(ByVal blnOrderItemReady As System.Nullable(Of Boolean)) As SqlParameter
        Dim pspParam As New SqlParameter()

        pspParam.ParameterName = "@OrderItemReady"
        pspParam.SqlDbType = SqlDbType.Bit
        If blnOrderItemReady Is Nothing Then
            pspParam.Value = DBNull.Value
        Else
            pspParam.Value = blnOrderItemReady
        End If

        Return pspParam
    End Function

#End Region

End Class
