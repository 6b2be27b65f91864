Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbOrder

#Region " Fill Methods "
    ''' <summary>
    ''' Creates and fills a DataTable, based on OrderID
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidOrderID As Guid)

        ' This overload opens and disposes its own connection, so it never joins a caller's
        ' transaction. Rows are added to the DataSet table "Order". An unknown ID adds no rows and
        ' raises no error. If the table already holds rows, they are added to unless the table has
        ' a primary key, in which case matching rows are refreshed.
        Try

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order] WHERE [OrderID] = @OrderID"

            ' Create a new database connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                scConnection.Open()

                ' Create data adapter and table mapping
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set command timeout
                    scCommand.CommandTimeout = 30

                    ' Add where parameter
                    scCommand.Parameters.AddWithValue("@OrderID", guidOrderID)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Add data to table
                        sdaDataAdapter.Fill(dsDataSet, "Order")

                    End Using
                End Using

                ' Close database connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so an aborted thread is not reported as a
            ' data error. Every other failure is wrapped below.
            Throw
        Catch ex As Exception
            ' The original exception, such as a SqlException with its error number, stays in
            ' InnerException. Every overload reports under the same "clsDbOrder.Fill" prefix.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on OrderID
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal guidOrderID As Guid)

        ' This runs the same query as Fill by OrderID with the validated sort text appended, and
        ' it also uses its own connection.
        Try

            ' Validate sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' This exception is thrown inside the Try, so the general catch below wraps it in
                ' a second ApplicationException. The pattern accepts only column names, each with
                ' an optional ASC or DESC, such as "[OrderDate] DESC, OrderNumber". Quotes,
                ' semicolons, dashes and parentheses fail it.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new database connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open database connection
                scConnection.Open()

                ' Create data adapter and table mapping
                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Set command timeout
                    scCommand.CommandTimeout = 30

                    ' Add where parameter
                    scCommand.Parameters.AddWithValue("@OrderID", guidOrderID)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Add data to table
                        sdaDataAdapter.Fill(dsDataSet, "Order")

                    End Using
                End Using

                ' Close database connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This rethrow keeps thread aborts out of the wrapping below.
            Throw
        Catch ex As Exception
            ' The validation failure above is wrapped here as well, so its message appears after
            ' this prefix.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' This reads every row of [Order] on the caller's connection. The caller owns that
        ' connection. If it is closed, the adapter opens it and closes it again. If it has a
        ' pending local transaction, use the transaction overload, because SqlCommand then
        ' requires its Transaction to be set.
        Try

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The caller's connection is not closed here on failure. Its state is left as the
            ' adapter left it.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection)

        ' This reads all orders on the caller's connection, sorted by the validated text. The sort
        ' text is concatenated, not parameterised, which is why the pattern check comes first.
        Try

            ' Validate sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' A sort text with any character outside the allowed set stops the call before any
                ' SQL is sent.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The inner exception holds the server's error, for example an unknown column in the
            ' sort text.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on dynamic parameters.
    ''' </summary>
    ''' <remarks>
    ''' This overloaded sub has the following usage:<br/><br/>
    ''' 
    ''' clsDbOrder.Fill(dsDataSet, scConnection<br/>
    '''  , New SqlParameter("@OrderID", guidOrderID)<br/>
    '''  , New SqlParameter("@OrderDate", datOrderDate)<br/>
    '''  , New SqlParameter("@OrderRequiredDate", datOrderRequiredDate)<br/>
    '''  , New SqlParameter("@OrderReceivedDate", datOrderReceivedDate)<br/>
    '''  , New SqlParameter("@OperatorCode", strOperatorCode)<br/>
    '''  , New SqlParameter("@OrderIsCompleted", blnOrderIsCompleted)<br/>
    '''  , New SqlParameter("@OrderNote", strOrderNote)<br/>
    '''  , New SqlParameter("@OrderIsExported", blnOrderIsExported)<br/>
    '''  , New SqlParameter("@OrderIsLocked", blnOrderIsLocked)<br/>
    '''  , New SqlParameter("@OrderLockDatetime", datOrderLockDatetime)<br/>
    '''  , New SqlParameter("@OrderIsInactive", blnOrderIsInactive)<br/>
    '''  , New SqlParameter("@SupplierCode", strSupplierCode)<br/>
    '''  , New SqlParameter("@OrderNumber", strOrderNumber)<br/>
    '''  , New SqlParameter("@OrderInvoiceNumber", strOrderInvoiceNumber)<br/>
    '''  , New SqlParameter("@OrderBillTo", strOrderBillTo)<br/>
    '''  , New SqlParameter("@OrderShipTo", strOrderShipTo)<br/>
    '''  , New SqlParameter("@OrderShippingCost", singOrderShippingCost)<br/>
    '''  , New SqlParameter("@OrderOtherCost", singOrderOtherCost)<br/>
    '''  , New SqlParameter("@OrderInternalNote", strOrderInternalNote)<br/>
    '''  , New SqlParameter("@OrderShipTo1", strOrderShipTo1)<br/>
    '''  , New SqlParameter("@OrderShipTo2", strOrderShipTo2)<br/>
    '''  , New SqlParameter("@OrderShipTo3", strOrderShipTo3)<br/>
    '''  , New SqlParameter("@OrderIsCollect", blnOrderIsCollect)<br/>
    '''  , New SqlParameter("@OrderTemperature", singOrderTemperature))<br/><br/>
    ''' 
    ''' The overloaded sub uses the SqlParameter.ParameterName as the table column name without the leading "@".
    ''' Parameters will be combined with the "AND" SQL keyword.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Each parameter adds one equality test on the column named after it, joined with AND. For
        ' example, @OrderID and @OrderNumber give "WHERE [OrderID] = @OrderID AND [OrderNumber] =
        ' @OrderNumber". The parameters are added to this command's collection, and a SqlParameter
        ' can belong to only one collection, so the caller must pass new instances on each call.
        Try

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Builder
            Dim lstFields As New List(Of String)

            ' Validate and build fields
            For Each spParam As SqlParameter In aspParams

                ' Check fieldnames
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' Only the leading '@' is checked. Trim then removes every '@' at both ends,
                    ' so "@OrderNumber" becomes column [OrderNumber]. The remaining name must
                    ' match a column of [Order], or the server rejects the statement.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' ... Equals search
                lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' Add fields to SQL statement
            If lstFields.Count > 0 Then
                ' With an empty parameter array the WHERE clause is left out and every order is
                ' read.
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' A missing '@' is also reported through this wrapper.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a sorted DataTable, based on dynamic parameters.
    ''' </summary>
    ''' <remarks>
    ''' This overloaded sub has the following usage:<br/><br/>
    ''' 
    ''' clsDbOrder.FillSort(dsDataSet, strOrderBy, scConnection<br/>
    '''  , New SqlParameter("@OrderID", guidOrderID)<br/>
    '''  , New SqlParameter("@OrderNumber", strOrderNumber))<br/><br/>
    ''' 
    ''' The overloaded sub uses the SqlParameter.ParameterName as the table column name without the leading "@".
    ''' Parameters will be combined with the "AND" SQL keyword.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This combines the equality filter of the dynamic Fill with the validated sort text. The
        ' sort text must name columns of [Order], since it is placed into the SQL as given.
        Try

            ' Validate sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The check runs before any parameter is examined, so a bad sort text is reported
                ' even when the parameters are also wrong.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Builder
            Dim lstFields As New List(Of String)

            ' Validate and build fields
            For Each spParam As SqlParameter In aspParams

                ' Check fieldnames
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The name check runs for each parameter in turn, so the first bad name aborts
                    ' the call before the command is built.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' ... Equals search
                lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' Add fields to SQL statement
            If lstFields.Count > 0 Then
                ' WHERE must come before the ORDER BY appended next.
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If

            ' Add sort order
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Sort, parameter and server failures all arrive here as one ApplicationException with
            ' the cause inside.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on dynamic parameters.
    ''' Uses the Like comparison operator on string values (% and * wildcard characters).
    ''' </summary>
    ''' <remarks>
    ''' This overloaded sub has the following usage:<br/><br/>
    ''' 
    ''' clsDbOrder.FillLike(dsDataSet, scConnection<br/>
    '''  , New SqlParameter("@OrderID", guidOrderID)<br/>
    '''  , New SqlParameter("@OrderDate", datOrderDate)<br/>
    '''  , New SqlParameter("@OrderRequiredDate", datOrderRequiredDate)<br/>
    '''  , New SqlParameter("@OrderReceivedDate", datOrderReceivedDate)<br/>
    '''  , New SqlParameter("@OperatorCode", strOperatorCode)<br/>
    '''  , New SqlParameter("@OrderIsCompleted", blnOrderIsCompleted)<br/>
    '''  , New SqlParameter("@OrderNote", strOrderNote)<br/>
    '''  , New SqlParameter("@OrderIsExported", blnOrderIsExported)<br/>
    '''  , New SqlParameter("@OrderIsLocked", blnOrderIsLocked)<br/>
    '''  , New SqlParameter("@OrderLockDatetime", datOrderLockDatetime)<br/>
    '''  , New SqlParameter("@OrderIsInactive", blnOrderIsInactive)<br/>
    '''  , New SqlParameter("@SupplierCode", strSupplierCode)<br/>
    '''  , New SqlParameter("@OrderNumber", strOrderNumber)<br/>
    '''  , New SqlParameter("@OrderInvoiceNumber", strOrderInvoiceNumber)<br/>
    '''  , New SqlParameter("@OrderBillTo", strOrderBillTo)<br/>
    '''  , New SqlParameter("@OrderShipTo", strOrderShipTo)<br/>
    '''  , New SqlParameter("@OrderShippingCost", singOrderShippingCost)<br/>
    '''  , New SqlParameter("@OrderOtherCost", singOrderOtherCost)<br/>
    '''  , New SqlParameter("@OrderInternalNote", strOrderInternalNote)<br/>
    '''  , New SqlParameter("@OrderShipTo1", strOrderShipTo1)<br/>
    '''  , New SqlParameter("@OrderShipTo2", strOrderShipTo2)<br/>
    '''  , New SqlParameter("@OrderShipTo3", strOrderShipTo3)<br/>
    '''  , New SqlParameter("@OrderIsCollect", blnOrderIsCollect)<br/>
    '''  , New SqlParameter("@OrderTemperature", singOrderTemperature))<br/><br/>
    ''' 
    ''' The overloaded sub uses the SqlParameter.ParameterName as the table column name without the leading "@".
    ''' Parameters will be combined with the "AND" SQL keyword.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' String values are compared with LIKE, so pattern characters in the value act as
        ' wildcards, for example "AB%" on SupplierCode. Every other value, including Nothing and
        ' DBNull, is compared with "=". Only the runtime type of Value decides this, not the
        ' parameter's SqlDbType.
        Try

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Builder
            Dim lstFields As New List(Of String)

            ' Validate and build fields
            For Each spParam As SqlParameter In aspParams

                ' Check fieldnames
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The column name comes from the parameter name without the '@', so a misspelt
                    ' name only fails on the server as an unknown column.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check for string
                If TypeOf spParam.Value Is [String] Then

                    ' ... Like search
                    lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else

                    ' ... Equals search
                    lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Add fields to SQL statement
            If lstFields.Count > 0 Then
                ' For example, @SupplierCode "AB%" and @OrderIsCompleted True give "WHERE
                ' [SupplierCode] LIKE @SupplierCode AND [OrderIsCompleted] = @OrderIsCompleted".
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' A LIKE or "=" test against a value the column type cannot convert fails on the
            ' server and is wrapped here.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on dynamic parameters.
    ''' Uses the Like comparison operator on string values (% and * wildcard characters).
    ''' </summary>
    ''' <remarks>
    ''' This overloaded sub has the following usage:<br/><br/>
    ''' 
    ''' clsDbOrder.FillLikeSort(dsDataSet, "OrderID", scConnection<br/>
    '''  , New SqlParameter("@OrderID", guidOrderID)<br/>
    '''  , New SqlParameter("@OrderDate", datOrderDate)<br/>
    '''  , New SqlParameter("@OrderRequiredDate", datOrderRequiredDate)<br/>
    '''  , New SqlParameter("@OrderReceivedDate", datOrderReceivedDate)<br/>
    '''  , New SqlParameter("@OperatorCode", strOperatorCode)<br/>
    '''  , New SqlParameter("@OrderIsCompleted", blnOrderIsCompleted)<br/>
    '''  , New SqlParameter("@OrderNote", strOrderNote)<br/>
    '''  , New SqlParameter("@OrderIsExported", blnOrderIsExported)<br/>
    '''  , New SqlParameter("@OrderIsLocked", blnOrderIsLocked)<br/>
    '''  , New SqlParameter("@OrderLockDatetime", datOrderLockDatetime)<br/>
    '''  , New SqlParameter("@OrderIsInactive", blnOrderIsInactive)<br/>
    '''  , New SqlParameter("@SupplierCode", strSupplierCode)<br/>
    '''  , New SqlParameter("@OrderNumber", strOrderNumber)<br/>
    '''  , New SqlParameter("@OrderInvoiceNumber", strOrderInvoiceNumber)<br/>
    '''  , New SqlParameter("@OrderBillTo", strOrderBillTo)<br/>
    '''  , New SqlParameter("@OrderShipTo", strOrderShipTo)<br/>
    '''  , New SqlParameter("@OrderShippingCost", singOrderShippingCost)<br/>
    '''  , New SqlParameter("@OrderOtherCost", singOrderOtherCost)<br/>
    '''  , New SqlParameter("@OrderInternalNote", strOrderInternalNote)<br/>
    '''  , New SqlParameter("@OrderShipTo1", strOrderShipTo1)<br/>
    '''  , New SqlParameter("@OrderShipTo2", strOrderShipTo2)<br/>
    '''  , New SqlParameter("@OrderShipTo3", strOrderShipTo3)<br/>
    '''  , New SqlParameter("@OrderIsCollect", blnOrderIsCollect)<br/>
    '''  , New SqlParameter("@OrderTemperature", singOrderTemperature))<br/><br/>
    ''' 
    ''' The overloaded sub uses the SqlParameter.ParameterName as the table column name without the leading "@".
    ''' Parameters will be combined with the "AND" SQL keyword.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This works like FillLike, with the validated sort text appended after the filter.
        Try

            ' Validate sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Validation happens before the filter is built, so nothing is sent to the server
                ' on a bad sort text.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Builder
            Dim lstFields As New List(Of String)

            ' Validate and build fields
            For Each spParam As SqlParameter In aspParams

                ' Check fieldnames
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The name must start with '@'. The part after it becomes the bracketed column
                    ' name.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check for string
                If TypeOf spParam.Value Is [String] Then

                    ' ... Like search
                    lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else

                    ' ... Equals search
                    lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

                End If

            Next

            ' Add fields to SQL statement
            If lstFields.Count > 0 Then
                ' ORDER BY is appended after the optional WHERE clause because SQL requires that
                ' order of clauses.
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If

            ' Add sort order
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The prefix is the same as Fill's. InnerException tells the actual cause.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on OrderID
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
     ByVal guidOrderID As Guid)

        ' This fills by OrderID on the caller's connection and leaves that connection's state to
        ' the caller. It cannot be used while the connection has a pending local transaction.
        Try

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order] WHERE [OrderID] = @OrderID"

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameter
                scCommand.Parameters.AddWithValue("@OrderID", guidOrderID)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The connection stays with the caller after a failure.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on OrderID
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal guidOrderID As Guid)

        ' This fills by OrderID on the caller's connection, sorted by the validated text. With a
        ' single ID the sort only matters if several rows share that ID.
        Try

            ' Validate sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The sort text is checked before the statement is built, so a rejected value is
                ' never sent.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameter
                scCommand.Parameters.AddWithValue("@OrderID", guidOrderID)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Server errors from the sort text arrive here wrapped.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction)

        ' The command is enlisted in stTransaction, which must belong to scConnection. Reads then
        ' see that transaction's uncommitted changes and run under its isolation level. This
        ' method neither commits nor rolls back.
        Try

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The transaction is left as it is on failure. Rolling back is up to the caller.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' This reads all orders inside the caller's transaction, sorted by the validated text.
        Try

            ' Validate sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The check runs before the command is created, so the transaction is untouched
                ' when the sort text is rejected.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The transaction is not ended here. The caller decides whether to roll back.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on dynamic parameters.
    ''' </summary>
    ''' <remarks>
    ''' This overloaded sub has the following usage:<br/><br/>
    ''' 
    ''' clsDbOrder.Fill(dsDataSet, scConnection, stTransaction<br/>
    '''  , New SqlParameter("@OrderID", guidOrderID)<br/>
    '''  , New SqlParameter("@OrderDate", datOrderDate)<br/>
    '''  , New SqlParameter("@OrderRequiredDate", datOrderRequiredDate)<br/>
    '''  , New SqlParameter("@OrderReceivedDate", datOrderReceivedDate)<br/>
    '''  , New SqlParameter("@OperatorCode", strOperatorCode)<br/>
    '''  , New SqlParameter("@OrderIsCompleted", blnOrderIsCompleted)<br/>
    '''  , New SqlParameter("@OrderNote", strOrderNote)<br/>
    '''  , New SqlParameter("@OrderIsExported", blnOrderIsExported)<br/>
    '''  , New SqlParameter("@OrderIsLocked", blnOrderIsLocked)<br/>
    '''  , New SqlParameter("@OrderLockDatetime", datOrderLockDatetime)<br/>
    '''  , New SqlParameter("@OrderIsInactive", blnOrderIsInactive)<br/>
    '''  , New SqlParameter("@SupplierCode", strSupplierCode)<br/>
    '''  , New SqlParameter("@OrderNumber", strOrderNumber)<br/>
    '''  , New SqlParameter("@OrderInvoiceNumber", strOrderInvoiceNumber)<br/>
    '''  , New SqlParameter("@OrderBillTo", strOrderBillTo)<br/>
    '''  , New SqlParameter("@OrderShipTo", strOrderShipTo)<br/>
    '''  , New SqlParameter("@OrderShippingCost", singOrderShippingCost)<br/>
    '''  , New SqlParameter("@OrderOtherCost", singOrderOtherCost)<br/>
    '''  , New SqlParameter("@OrderInternalNote", strOrderInternalNote)<br/>
    '''  , New SqlParameter("@OrderShipTo1", strOrderShipTo1)<br/>
    '''  , New SqlParameter("@OrderShipTo2", strOrderShipTo2)<br/>
    '''  , New SqlParameter("@OrderShipTo3", strOrderShipTo3)<br/>
    '''  , New SqlParameter("@OrderIsCollect", blnOrderIsCollect)<br/>
    '''  , New SqlParameter("@OrderTemperature", singOrderTemperature))<br/><br/>
    ''' 
    ''' The overloaded sub uses the SqlParameter.ParameterName as the table column name without the leading "@".
    ''' Parameters will be combined with the "AND" SQL keyword.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the equality filter of the dynamic Fill run inside stTransaction. Each
        ' SqlParameter instance can be used for only one call.
        Try

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Builder
            Dim lstFields As New List(Of String)

            ' Validate and build fields
            For Each spParam As SqlParameter In aspParams

                ' Check fieldnames
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' A bad name aborts before the command is enlisted in the transaction.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' ... Equals search
                lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' Add fields to SQL statement
            If lstFields.Count > 0 Then
                ' With no parameters every order visible to the transaction is read.
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The transaction stays open after a failure, and its outcome is left to the caller.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates and fills a DataTable, based on dynamic parameters.
    ''' </summary>
    ''' <remarks>
    ''' This overloaded sub has the following usage:<br/><br/>
    ''' 
    ''' clsDbOrder.FillSort(dsDataSet, strOrderBy, scConnection, stTransaction<br/>
    '''  , New SqlParameter("@OrderID", guidOrderID)<br/>
    '''  , New SqlParameter("@OrderDate", datOrderDate)<br/>
    '''  , New SqlParameter("@OrderRequiredDate", datOrderRequiredDate)<br/>
    '''  , New SqlParameter("@OrderReceivedDate", datOrderReceivedDate)<br/>
    '''  , New SqlParameter("@OperatorCode", strOperatorCode)<br/>
    '''  , New SqlParameter("@OrderIsCompleted", blnOrderIsCompleted)<br/>
    '''  , New SqlParameter("@OrderNote", strOrderNote)<br/>
    '''  , New SqlParameter("@OrderIsExported", blnOrderIsExported)<br/>
    '''  , New SqlParameter("@OrderIsLocked", blnOrderIsLocked)<br/>
    '''  , New SqlParameter("@OrderLockDatetime", datOrderLockDatetime)<br/>
    '''  , New SqlParameter("@OrderIsInactive", blnOrderIsInactive)<br/>
    '''  , New SqlParameter("@SupplierCode", strSupplierCode)<br/>
    '''  , New SqlParameter("@OrderNumber", strOrderNumber)<br/>
    '''  , New SqlParameter("@OrderInvoiceNumber", strOrderInvoiceNumber)<br/>
    '''  , New SqlParameter("@OrderBillTo", strOrderBillTo)<br/>
    '''  , New SqlParameter("@OrderShipTo", strOrderShipTo)<br/>
    '''  , New SqlParameter("@OrderShippingCost", singOrderShippingCost)<br/>
    '''  , New SqlParameter("@OrderOtherCost", singOrderOtherCost)<br/>
    '''  , New SqlParameter("@OrderInternalNote", strOrderInternalNote)<br/>
    '''  , New SqlParameter("@OrderShipTo1", strOrderShipTo1)<br/>
    '''  , New SqlParameter("@OrderShipTo2", strOrderShipTo2)<br/>
    '''  , New SqlParameter("@OrderShipTo3", strOrderShipTo3)<br/>
    '''  , New SqlParameter("@OrderIsCollect", blnOrderIsCollect)<br/>
    '''  , New SqlParameter("@OrderTemperature", singOrderTemperature))<br/><br/>
    ''' 
    ''' The overloaded sub uses the SqlParameter.ParameterName as the table column name without the leading "@".
    ''' Parameters will be combined with the "AND" SQL keyword.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' This is the dynamic equality filter inside stTransaction, sorted by the validated text.
        Try

            ' Validate sort order
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Rejected before any parameter is examined or any SQL is sent.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Create SQL statement
            Dim strSQL As String = "SELECT " & _
             "[OrderID]" & _
             ", [OrderDate]" & _
             ", [OrderRequiredDate]" & _
             ", [OrderReceivedDate]" & _
             ", [OperatorCode]" & _
             ", [OrderIsCompleted]" & _
             ", [OrderNote]" & _
             ", [OrderIsExported]" & _
             ", [OrderIsLocked]" & _
             ", [OrderLockDatetime]" & _
             ", [OrderIsInactive]" & _
             ", [SupplierCode]" & _
             ", [OrderNumber]" & _
             ", [OrderInvoiceNumber]" & _
             ", [OrderBillTo]" & _
             ", [OrderShipTo]" & _
             ", [OrderShippingCost]" & _
             ", [OrderOtherCost]" & _
             ", [OrderInternalNote]" & _
             ", [OrderShipTo1]" & _
             ", [OrderShipTo2]" & _
             ", [OrderShipTo3]" & _
             ", [OrderIsCollect]" & _
             ", [OrderTemperature]" & _
             " FROM [Order]"

            ' Builder
            Dim lstFields As New List(Of String)

            ' Validate and build fields
            For Each spParam As SqlParameter In aspParams

                ' Check fieldnames
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The same leading '@' rule applies. The name after it is used as the column.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' ... Equals search
                lstFields.Add("[" & spParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' Add fields to SQL statement
            If lstFields.Count > 0 Then
                ' WHERE must precede the ORDER BY appended below.
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If

            ' Add sort order
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create data adapter and table mapping
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add where parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Add data to table
                    sdaDataAdapter.Fill(dsDataSet, "Order")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' All failures, including the validation ones above, reach the caller as one wrapped
            ' ApplicationException.
            Throw New ApplicationException("clsDbOrder.Fill: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
