Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrder
#Region "Public Functions"
#Region "DataSet functions"
    ''' <summary>
    ''' Gets all records from the [Order] table in the database.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <returns>DataSet containing all records from the [Order] table in the database.</returns>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection _
    ) As clsDsOrder
        ' A new DataSet is built and returned on every call; nothing is cached between calls.
        Try
            ' Create the command to get all records from the table.
            Const cstrSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            Using scmdSql As New SqlClient.SqlCommand(cstrSql, scConnection)
                ' This is 30 seconds, the same as the SqlCommand default. A value of 0 would wait
                ' without limit.
                scmdSql.CommandTimeout = 30
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    ' Fill opens the connection if it is closed and closes it again afterwards; a
                    ' connection that is already open is left open. Rows go into the DataSet table
                    ' named "Order", and Fill creates that table if the DataSet has none by that
                    ' name.
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            ' This clause must stay ahead of the general one, because Catch clauses are tried in
            ' order. An aborting thread then sees its ThreadAbortException rather than an
            ' ApplicationException wrapper.
            Throw
        Catch eEx As Exception
            ' The original exception is kept as InnerException and its message is appended, so the
            ' server's error text survives the wrap.
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets all records from the [Order] table in the database.
    ''' </summary>
    ''' <param name="strOrderBy">String containing ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <returns>DataSet containing all records from the [Order] table in the database.</returns>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
    ) As clsDsOrder
        Try
            ' Create the command to get all records from the table.
            Const cstrSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order] ORDER BY "
            ' CheckOrderBy runs inside the Try, so an invalid clause surfaces as an
            ' ApplicationException wrapping the one CheckOrderBy throws, and no command is sent.
            ' The constant ends with "ORDER BY " so the checked text can follow it directly.
            Using scmdSql As New SqlClient.SqlCommand(cstrSql & CheckOrderBy(strOrderBy), scConnection)
                scmdSql.CommandTimeout = 30
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets records from the [Order] table in the database by parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="aspParams">Parameter number of SqlParameter objects for the query.</param>
    ''' <returns>DataSet containing records from the [Order] table in the database by parameters.</returns>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsOrder
        Try
            ' Initialise the strings.
            Dim astrComponents As New List(Of String)
            Dim strSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' Create the WHERE clause using the passed parameters.
            For Each sprmParam As SqlParameter In aspParams
                ' The parameter name is used twice: as the placeholder in the SQL and, with '@'
                ' trimmed, as the column name. So each parameter must be named after an [Order]
                ' column, e.g. "@SupplierCode". Any other name is rejected by the server, and that
                ' error is wrapped below.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sprmParam.ParameterName)
                End If
                ' Example: "@SupplierCode" produces "[SupplierCode] = @SupplierCode".
                astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & _
                    sprmParam.ParameterName)
            Next
            ' Construct the full query string.
            If astrComponents.Count > 0 Then
                ' The conditions are joined with AND, so a row must match every supplied value.
                ' Example with @SupplierCode and @OrderIsCompleted: "WHERE [SupplierCode] =
                ' @SupplierCode AND [OrderIsCompleted] = @OrderIsCompleted". With no parameters
                ' there is no WHERE clause and every row is returned.
                strSql &= " WHERE " & Join(astrComponents.ToArray, " AND ")
            End If
            ' Create the command to get the records from the table.
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command's collection. A
                ' SqlParameter can belong to only one collection at a time, so callers pass new
                ' instances on each call.
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets records from the [Order] table in the database by parameters.
    ''' </summary>
    ''' <param name="strOrderBy">String containing ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="aspParams">Parameter number of SqlParameter objects for the query.</param>
    ''' <returns>DataSet containing records from the [Order] table in the database by parameters.</returns>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsOrder
        Try
            ' Initialise the strings.
            Dim astrComponents As New List(Of String)
            Dim strSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' Create the WHERE clause using the passed parameters.
            For Each sprmParam As SqlParameter In aspParams
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sprmParam.ParameterName)
                End If
                astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & _
                    sprmParam.ParameterName)
            Next
            ' Construct the full query string.
            If astrComponents.Count > 0 Then
                strSql &= " WHERE " & Join(astrComponents.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in T-SQL. It is therefore appended only after the WHERE
            ' clause is complete, and even when no WHERE clause was added.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command to get the records from the table.
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 30
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets records from the [Order] table in the database by 'LIKE' parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="aspParams">Parameter number of SqlParameter objects for the query.</param>
    ''' <returns>DataSet containing records from the [Order] table in the database by parameters.</returns>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsOrder
        Try
            ' Initialise the strings.
            Dim astrComponents As New List(Of String)
            Dim strSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' Create the WHERE clause using the passed parameters.
            For Each sprmParam As SqlParameter In aspParams
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    sprmParam.ParameterName)
                End If
                ' The choice between LIKE and = depends on the runtime type of Value, not on
                ' SqlDbType. String values are patterns, so callers add their own wildcards, e.g.
                ' "ABC%". Without wildcards, LIKE matches only the same text, except that '_' and
                ' '[' inside the value still act as pattern characters. Non-string values,
                ' including Nothing and DBNull, use =.
                If TypeOf sprmParam.Value Is String Then
                    astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        sprmParam.ParameterName)
                Else
                    astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & _
                            sprmParam.ParameterName)
                End If
            Next
            ' Construct the full query string.
            If astrComponents.Count > 0 Then
                strSql &= " WHERE " & Join(astrComponents.ToArray, " AND ")
            End If
            ' Create the command to get the records from the table.
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 30
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets records from the [Order] table in the database by 'LIKE' parameters.
    ''' </summary>
    ''' <param name="strOrderBy">String containing ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="aspParams">Parameter number of SqlParameter objects for the query.</param>
    ''' <returns>DataSet containing records from the [Order] table in the database by parameters.</returns>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsOrder
        Try
            ' Initialise the strings.
            Dim astrComponents As New List(Of String)
            Dim strSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' Create the WHERE clause using the passed parameters.
            For Each sprmParam As SqlParameter In aspParams
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    sprmParam.ParameterName)
                End If
                ' The same LIKE-or-equals rule as in GetDataSetLike applies: only String values
                ' are treated as patterns.
                If TypeOf sprmParam.Value Is String Then
                    astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        sprmParam.ParameterName)
                Else
                    astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & _
                            sprmParam.ParameterName)
                End If
            Next
            ' Construct the full query string.
            If astrComponents.Count > 0 Then
                strSql &= " WHERE " & Join(astrComponents.ToArray, " AND ")
            End If
            ' The sort is applied after the mixed LIKE and = conditions, and only if CheckOrderBy
            ' accepts it.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command to get the records from the table.
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 30
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets records from the [Order] table in the database by primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="guidOrderID">guidOrderID primary key value.</param>
    ''' <returns>DataSet containing records from the [Order] table in the database by primary key.</returns>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal guidOrderID As Guid _
    ) As clsDsOrder
        Try
            ' Create the command to get the record from the table.
            Const cstrSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order] " & _
                "WHERE [OrderID] = @OrderID"
            Using scmdSql As New SqlClient.SqlCommand(cstrSql, scConnection)
                scmdSql.CommandTimeout = 30
                ' AddWithValue infers uniqueidentifier from the Guid type. A Guid cannot be
                ' Nothing, so this overload always filters on one ID. No matching row gives an
                ' empty table, not an error.
                scmdSql.Parameters.AddWithValue("@OrderID", guidOrderID)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets records from the [Order] table in the database by primary key.
    ''' </summary>
    ''' <param name="strOrderBy">String containing ORDER BY clause.</param>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="guidOrderID">guidOrderID primary key value.</param>
    ''' <returns>DataSet containing records from the [Order] table in the database by primary key.</returns>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal guidOrderID As Guid _
    ) As clsDsOrder
        Try
            ' Create the command to get the record from the table.
            Const cstrSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order] " & _
                "WHERE [OrderID] = @OrderID ORDER BY "
            ' The sort applies only to the rows that match the single ID.
            Using scmdSql As New SqlClient.SqlCommand(cstrSql & CheckOrderBy(strOrderBy), scConnection)
                scmdSql.CommandTimeout = 30
                scmdSql.Parameters.AddWithValue("@OrderID", guidOrderID)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
#End Region

#Region "Row functions"
    ''' <summary>
    ''' Gets a record from the [Order] table using the primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="guidOrderID">guidOrderID primary key value.</param>
    ''' <returns>DataSet containing a record from the [Order] table.</returns>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal guidOrderID As Guid _
    ) As clsDsOrder
        Try
            ' Create the command to get a single record from the table.
            Const cstrSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order] " & _
                "WHERE [OrderID] = @OrderID"
            Using scmdSql As New SqlClient.SqlCommand(cstrSql, scConnection)
                scmdSql.CommandTimeout = 30
                ' This runs the same query as the GetDataSet overload by ID. The result is a whole
                ' DataSet, not a single row.
                scmdSql.Parameters.AddWithValue("@OrderID", guidOrderID)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetRecord: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets a record from the [Order] table using the parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="aspParams">Parameter number of SqlParameter objects for the query.</param>
    ''' <returns>DataSet containing a record from the [Order] table.</returns>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsOrder
        ' Every matching row is loaded; nothing here limits the result to one. With no parameters
        ' the whole table is returned.
        Try
            ' Initialise the strings.
            Dim astrComponents As New List(Of String)
            Dim strSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' Create the WHERE clause using the passed parameters.
            For Each sprmParam As SqlParameter In aspParams
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sprmParam.ParameterName)
                End If
                astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & _
                    sprmParam.ParameterName)
            Next
            ' Construct the full query string.
            If astrComponents.Count > 0 Then
                strSql &= " WHERE " & Join(astrComponents.ToArray, " AND ")
            End If
            ' Create the command to get the records from the table.
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 30
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetRecord: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
    ''' <summary>
    ''' Gets a record from the [Order] table using the 'LIKE' parameters.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="aspParams">Parameter number of SqlParameter objects for the query.</param>
    ''' <returns>DataSet containing a record from the [Order] table.</returns>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDsOrder
        Try
            ' Initialise the strings.
            Dim astrComponents As New List(Of String)
            Dim strSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' Create the WHERE clause using the passed parameters.
            For Each sprmParam As SqlParameter In aspParams
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    sprmParam.ParameterName)
                End If
                ' This uses the same rule as GetDataSetLike: String values become LIKE patterns,
                ' and all other values use =.
                If TypeOf sprmParam.Value Is String Then
                    astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        sprmParam.ParameterName)
                Else
                    astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & _
                            sprmParam.ParameterName)
                End If
            Next
            ' Construct the full query string.
            If astrComponents.Count > 0 Then
                strSql &= " WHERE " & Join(astrComponents.ToArray, " AND ")
            End If
            ' Create the command to get the records from the table.
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection)
                scmdSql.CommandTimeout = 30
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Fill in the data.
                    Dim objDs As New clsDsOrder
                    sdaSql.Fill(objDs, "Order")
                    ' Return the data.
                    Return objDs
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetRecord: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
    End Function
#End Region

#Region "GetDataRow functions"
    ''' <summary>
    ''' Gets a single record from the [Order] table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="stTransaction">SqlTransaction object in which to execute the query.</param>
    ''' <returns>clsDrOrder containing the record from the [Order] table.</returns>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsDrOrder
        ' Initialise variables.
        Dim objDrOrder As clsDrOrder = Nothing
        Try
            ' Create the SQL command with which to get the data.
            Const cstrSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' The command must carry the transaction, because a SqlCommand on a connection with a
            ' pending local transaction fails when its Transaction is not set. The connection must
            ' already be open, since the transaction belongs to it.
            Using scmdSql As New SqlClient.SqlCommand(cstrSql, scConnection, stTransaction)
                ' Set the command time-out.
                scmdSql.CommandTimeout = 30
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Create the DataTable with which to fill.
                    Using dtOrder As New clsDtOrder
                        ' Get the table and extract the first row.
                        sdaSql.Fill(dtOrder)
                        ' Check that we got a row.
                        If dtOrder.Rows.Count > 0 Then
                            ' Only the first row is kept. This query has no WHERE or ORDER BY, so
                            ' it does not define which row comes first. An empty table leaves
                            ' Nothing as the result. DirectCast throws InvalidCastException if the
                            ' row is not a clsDrOrder, and that is wrapped like any other failure.
                            objDrOrder = DirectCast(dtOrder.Rows(0), clsDrOrder)
                        End If
                    End Using
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            ' An abort is rethrown unwrapped here, as in the DataSet functions.
            Throw
        Catch eEx As Exception
            ' Failures inside the transaction are wrapped and rethrown here, not rolled back.
            ' Ending or rolling back the transaction is left to the caller that owns it.
            Throw New ApplicationException("clsDbOrder.GetDataRow: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
        ' Return the result.
        Return objDrOrder
    End Function
    ''' <summary>
    ''' Gets a single record from the [Order] table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object on which to run the query.</param>
    ''' <param name="stTransaction">SqlTransaction object in which to execute the query.</param>
    ''' <param name="aspParams">Parameter number of SqlParameter objects for the query.</param>
    ''' <returns>clsDrOrder containing a single record from the [Order] table by parameters.</returns>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrOrder
        ' Initialise variables.
        Dim objDrOrder As clsDrOrder = Nothing
        Try
            ' Initialise the strings.
            Dim astrComponents As New List(Of String)
            Dim strSql As String = "" & _
                "SELECT [OrderID], [OrderDate], [OrderRequiredDate], " & _
                "[OrderReceivedDate], [OperatorCode], [OrderIsCompleted], " & _
                "[OrderNote], [OrderIsExported], [OrderIsLocked], " & _
                "[OrderLockDatetime], [OrderIsInactive], [SupplierCode], " & _
                "[OrderNumber], [OrderInvoiceNumber], [OrderBillTo], " & _
                "[OrderShipTo], [OrderShippingCost], [OrderOtherCost], " & _
                "[OrderInternalNote], [OrderShipTo1], [OrderShipTo2], " & _
                "[OrderShipTo3], [OrderIsCollect], [OrderTemperature] " & _
                "FROM [Order]"
            ' Create the WHERE clause using the passed parameters.
            For Each sprmParam As SqlParameter In aspParams
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        sprmParam.ParameterName)
                End If
                astrComponents.Add("[" & sprmParam.ParameterName.Trim("@"c) & "] = " & _
                    sprmParam.ParameterName)
            Next
            ' Construct the full query string.
            If astrComponents.Count > 0 Then
                strSql &= " WHERE " & Join(astrComponents.ToArray, " AND ")
            End If
            ' Create the SQL command with which to get the data.
            Using scmdSql As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Set the command time-out.
                scmdSql.CommandTimeout = 30
                ' The parameters are attached to a command enlisted in the caller's transaction,
                ' so the read sees that transaction's uncommitted changes.
                scmdSql.Parameters.AddRange(aspParams)
                Using sdaSql As New SqlClient.SqlDataAdapter(scmdSql)
                    ' Create the DataTable with which to fill.
                    Using dtOrder As New clsDtOrder
                        ' Get the table and extract the first row.
                        sdaSql.Fill(dtOrder)
                        ' Check that we got a row.
                        If dtOrder.Rows.Count > 0 Then
                            ' With several matches, only the first is returned, in no defined
                            ' order. With none, the result stays Nothing. With no parameters, this
                            ' is any row of the table.
                            objDrOrder = DirectCast(dtOrder.Rows(0), clsDrOrder)
                        End If
                    End Using
                End Using
            End Using
        Catch eThread As Threading.ThreadAbortException
            Throw
        Catch eEx As Exception
            Throw New ApplicationException("clsDbOrder.GetDataRow: " & _
                "Error retrieving data from table ""Order"": " & eEx.Message, eEx)
        End Try
        ' Return the result.
        Return objDrOrder
    End Function
#End Region
#End Region

    ''' <summary>
    ''' This is the whitelist for CheckOrderBy. It must name the same columns as the SELECT lists
    ''' above. A column added to the queries can be sorted on only after it is also added here.
    ''' Matching ignores case.
    ''' </summary>
    Private Shared ReadOnly chsOrderColumns As New HashSet(Of String)(New String() { _
        "OrderID", "OrderDate", "OrderRequiredDate", _
        "OrderReceivedDate", "OperatorCode", "OrderIsCompleted", _
        "OrderNote", "OrderIsExported", "OrderIsLocked", _
        "OrderLockDatetime", "OrderIsInactive", "SupplierCode", _
        "OrderNumber", "OrderInvoiceNumber", "OrderBillTo", _
        "OrderShipTo", "OrderShippingCost", "OrderOtherCost", _
        "OrderInternalNote", "OrderShipTo1", "OrderShipTo2", _
        "OrderShipTo3", "OrderIsCollect", "OrderTemperature"}, _
        StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Checks that an ORDER BY clause only lists [Order] columns with optional ASC/DESC.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated term is checked on its own. An empty or all-blank string, or a
        ' trailing comma as in "OrderDate,", leaves a term with no parts and is rejected. A null
        ' string throws NullReferenceException here, which the callers wrap.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Empty entries are removed, so runs of spaces, tabs or line breaks count as one
            ' separator. For example, "OrderDate   DESC" gives two parts.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                StringSplitOptions.RemoveEmptyEntries)
            ' A term is a column name on its own, or a column name followed by ASC or DESC in any
            ' case. Three or more parts, as in "OrderDate DESC X", fail.
            Dim blnValid As Boolean = astrParts.Length = 1 OrElse _
                (astrParts.Length = 2 AndAlso _
                 (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                  String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                Dim strColumn As String = astrParts(0)
                ' Only the bracketed table prefix is removed, and "[Order]." is 8 characters.
                ' Example: "[Order].[OrderDate] desc" becomes "[OrderDate]", then "OrderDate",
                ' which passes. "Order.OrderDate" keeps its prefix and fails the lookup.
                If strColumn.StartsWith("[Order].", StringComparison.OrdinalIgnoreCase) Then
                    strColumn = strColumn.Substring(8)
                End If
                ' The length test leaves "[]" unstripped, so Substring never gets a negative
                ' length. A lone "[" or "]" also stays as it is and fails the lookup.
                If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' The lookup ignores case, so "orderdate" passes and is sent to the server written
                ' that way.
                blnValid = chsOrderColumns.Contains(strColumn)
            End If
            If Not blnValid Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The caller's text is returned as given, not rebuilt from the parsed parts, so the SQL
        ' receives exactly the string that passed every check below. One bad term rejects the
        ' whole clause.
        Return strOrderBy
    End Function

End Class
