' Reads and writes rows of the SQL Server table [Order] through SqlClient, always listing the same
' 24 columns. The two Update overloads write either a whole typed clsDrOrder row or a
' caller-chosen set of columns. Both run on a connection and transaction that the caller opens and
' owns. Every read function instead opens its own connection from PcsConnectionString, fills a
' typed clsDtOrder, and returns either the first row or the whole table. Filter overloads build
' the WHERE clause from the names of the SqlParameters passed in, and sort overloads splice in
' ORDER BY text only after GetCheckedOrderBy accepts it. Apart from thread aborts, failures are
' rethrown as ApplicationException with the method name in front and the original error kept as
' InnerException.
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.modGlobals.Connection

Partial Friend NotInheritable Class clsDbOrder

#Region "Public constants for names of columns in database table [Order]"

#End Region

#Region "Public subs and functions for updating database table [Order]"

    '**********************************************************************
    ' Purpose   :   Update record in database table [Order]
    ' Inputs    :   database connection, 
    '               database transaction (from calling function),
    '               Record to be updated.
    ' Outputs   :   Throws error if update failed
    '**********************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrOrder)
        ' Writes every non-key column of drRow to the [Order] row whose OrderID equals drRow's
        ' OrderID; OrderID itself appears only in the WHERE clause, so this method never changes a
        ' key.
        Try
            ' The SET list, the parameter definitions and the value assignments below must name
            ' the same 23 columns plus @OrderID; a placeholder in this text without a matching
            ' parameter makes the server reject the statement with an undeclared-variable error.
            Dim strSql As String = "UPDATE [Order] SET " _
                                          & "[OrderDate] = @OrderDate, " _
                                          & "[OrderRequiredDate] = @OrderRequiredDate, " _
                                          & "[OrderReceivedDate] = @OrderReceivedDate, " _
                                          & "[OperatorCode] = @OperatorCode, " _
                                          & "[OrderIsCompleted] = @OrderIsCompleted, " _
                                          & "[OrderNote] = @OrderNote, " _
                                          & "[OrderIsExported] = @OrderIsExported, " _
                                          & "[OrderIsLocked] = @OrderIsLocked, " _
                                          & "[OrderLockDatetime] = @OrderLockDatetime, " _
                                          & "[OrderIsInactive] = @OrderIsInactive, " _
                                          & "[SupplierCode] = @SupplierCode, " _
                                          & "[OrderNumber] = @OrderNumber, " _
                                          & "[OrderInvoiceNumber] = @OrderInvoiceNumber, " _
                                          & "[OrderBillTo] = @OrderBillTo, " _
                                          & "[OrderShipTo] = @OrderShipTo, " _
                                          & "[OrderShippingCost] = @OrderShippingCost, " _
                                          & "[OrderOtherCost] = @OrderOtherCost, " _
                                          & "[OrderInternalNote] = @OrderInternalNote, " _
                                          & "[OrderShipTo1] = @OrderShipTo1, " _
                                          & "[OrderShipTo2] = @OrderShipTo2, " _
                                          & "[OrderShipTo3] = @OrderShipTo3, " _
                                          & "[OrderIsCollect] = @OrderIsCollect, " _
                                          & "[OrderTemperature] = @OrderTemperature WHERE " _
                                          & "[OrderID] = @OrderID"
            ' The command is created on the caller's connection, which must already be open; this
            ' method neither opens nor closes it, and commit or rollback stays with the caller.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                With cmdToExecute
                    .CommandText = strSql
                    ' SqlClient refuses to run a command on a connection that has a pending local
                    ' transaction unless the command is enlisted in it, so this line is needed
                    ' whenever the caller has begun one, and it makes the update part of that
                    ' transaction.
                    .Transaction = stTransaction
                    ' Thirty seconds is the limit used by every method here; a longer run raises a
                    ' timeout that the catch below wraps.
                    .CommandTimeout = 30

                    ' Define parameters
                    '   UniqueIdentifier
                    .Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier)
                    '   DateTime
                    .Parameters.Add("@OrderDate", SqlDbType.DateTime)
                    '   DateTime
                    .Parameters.Add("@OrderRequiredDate", SqlDbType.DateTime)
                    '   DateTime
                    .Parameters.Add("@OrderReceivedDate", SqlDbType.DateTime)
                    '   Decimal
                    .Parameters.Add("@OperatorCode", SqlDbType.Decimal)
                    '   Bit
                    .Parameters.Add("@OrderIsCompleted", SqlDbType.Bit)
                    '   NVarChar
                    .Parameters.Add("@OrderNote", SqlDbType.NVarChar)
                    '   Bit
                    .Parameters.Add("@OrderIsExported", SqlDbType.Bit)
                    '   Bit
                    .Parameters.Add("@OrderIsLocked", SqlDbType.Bit)
                    '   DateTime
                    .Parameters.Add("@OrderLockDatetime", SqlDbType.DateTime)
                    '   Bit
                    .Parameters.Add("@OrderIsInactive", SqlDbType.Bit)
                    '   NVarChar
                    .Parameters.Add("@SupplierCode", SqlDbType.NVarChar)
                    '   NVarChar
                    .Parameters.Add("@OrderNumber", SqlDbType.NVarChar)
                    '   NVarChar
                    .Parameters.Add("@OrderInvoiceNumber", SqlDbType.NVarChar)
                    '   NVarChar
                    .Parameters.Add("@OrderBillTo", SqlDbType.NVarChar)
                    '   NVarChar
                    .Parameters.Add("@OrderShipTo", SqlDbType.NVarChar)
                    '   Decimal
                    .Parameters.Add("@OrderShippingCost", SqlDbType.Decimal)
                    '   Decimal
                    .Parameters.Add("@OrderOtherCost", SqlDbType.Decimal)
                    '   NVarChar
                    .Parameters.Add("@OrderInternalNote", SqlDbType.NVarChar)
                    '   NVarChar
                    .Parameters.Add("@OrderShipTo1", SqlDbType.NVarChar)
                    '   NVarChar
                    .Parameters.Add("@OrderShipTo2", SqlDbType.NVarChar)
                    '   NVarChar
                    .Parameters.Add("@OrderShipTo3", SqlDbType.NVarChar)
                    '   Bit
                    .Parameters.Add("@OrderIsCollect", SqlDbType.Bit)
                    '   Decimal
                    .Parameters.Add("@OrderTemperature", SqlDbType.Decimal)

                    ' Set parameter values
                    .Parameters("@OrderID").Value = drRow.Item(clsDbOrder.FieldNameOrderID)
                    ' Each value is read from drRow through this class's column-name constants; a
                    ' DBNull in the row is sent as SQL NULL, and any other value is passed as the
                    ' SQL type fixed for that parameter above.
                    .Parameters("@OrderDate").Value = drRow.Item(clsDbOrder.FieldNameOrderDate)
                    .Parameters("@OrderRequiredDate").Value = drRow.Item(clsDbOrder.FieldNameOrderRequiredDate)
                    .Parameters("@OrderReceivedDate").Value = drRow.Item(clsDbOrder.FieldNameOrderReceivedDate)
                    .Parameters("@OperatorCode").Value = drRow.Item(clsDbOrder.FieldNameOperatorCode)
                    .Parameters("@OrderIsCompleted").Value = drRow.Item(clsDbOrder.FieldNameOrderIsCompleted)
                    .Parameters("@OrderNote").Value = drRow.Item(clsDbOrder.FieldNameOrderNote)
                    .Parameters("@OrderIsExported").Value = drRow.Item(clsDbOrder.FieldNameOrderIsExported)
                    .Parameters("@OrderIsLocked").Value = drRow.Item(clsDbOrder.FieldNameOrderIsLocked)
                    .Parameters("@OrderLockDatetime").Value = drRow.Item(clsDbOrder.FieldNameOrderLockDatetime)
                    .Parameters("@OrderIsInactive").Value = drRow.Item(clsDbOrder.FieldNameOrderIsInactive)
                    .Parameters("@SupplierCode").Value = drRow.Item(clsDbOrder.FieldNameSupplierCode)
                    .Parameters("@OrderNumber").Value = drRow.Item(clsDbOrder.FieldNameOrderNumber)
                    .Parameters("@OrderInvoiceNumber").Value = drRow.Item(clsDbOrder.FieldNameOrderInvoiceNumber)
                    .Parameters("@OrderBillTo").Value = drRow.Item(clsDbOrder.FieldNameOrderBillTo)
                    .Parameters("@OrderShipTo").Value = drRow.Item(clsDbOrder.FieldNameOrderShipTo)
                    .Parameters("@OrderShippingCost").Value = drRow.Item(clsDbOrder.FieldNameOrderShippingCost)
                    .Parameters("@OrderOtherCost").Value = drRow.Item(clsDbOrder.FieldNameOrderOtherCost)
                    .Parameters("@OrderInternalNote").Value = drRow.Item(clsDbOrder.FieldNameOrderInternalNote)
                    .Parameters("@OrderShipTo1").Value = drRow.Item(clsDbOrder.FieldNameOrderShipTo1)
                    .Parameters("@OrderShipTo2").Value = drRow.Item(clsDbOrder.FieldNameOrderShipTo2)
                    .Parameters("@OrderShipTo3").Value = drRow.Item(clsDbOrder.FieldNameOrderShipTo3)
                    .Parameters("@OrderIsCollect").Value = drRow.Item(clsDbOrder.FieldNameOrderIsCollect)
                    ' The row count that ExecuteNonQuery returns is ignored, so an OrderID that
                    ' matches no row updates nothing and raises no error.
                    .Parameters("@OrderTemperature").Value = drRow.Item(clsDbOrder.FieldNameOrderTemperature)

                    ' Execute query
                    .ExecuteNonQuery()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than wrapped, so callers see the abort
            ' itself.
            Throw
        Catch ex As Exception
            ' Every other failure, including a bad value met while the statement runs, becomes an
            ' ApplicationException whose message starts with the method name and keeps the
            ' original as InnerException.
            Throw New ApplicationException("clsDbOrder.Update: Error updating record in table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

    '**********************************************************************
    ' Purpose   :   Update record in database table [Order]
    ' Inputs    :   database connection, 
    '               database transaction (from calling function),
    '               Order ID,
    '               One or more SQL parameters.
    ' Outputs   :   Throws error if update failed
    '**********************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal guidOrderID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        ' The SET clause comes from the parameter names alone, so each name must be a column name
        ' with '@' in front: a parameter @OrderNote yields [OrderNote] = @OrderNote.
        Dim alUpdateList As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' The check runs inside the Try, so this message reaches the caller wrapped by the
                ' catch below with the clsDbOrder.Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes only leading '@' characters; with parameters @OrderNote and
                ' @OrderIsLocked the list becomes [OrderNote] = @OrderNote and [OrderIsLocked] =
                ' @OrderIsLocked.
                alUpdateList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The fragments are joined with commas, giving UPDATE [Order] SET [OrderNote] =
            ' @OrderNote, [OrderIsLocked] = @OrderIsLocked WHERE [OrderID] = @OrderID; with no
            ' parameters the SET list is empty, the server rejects the statement, and the error
            ' comes back wrapped.
            Dim strSql As String = "UPDATE [Order] SET " & String.Join(", ", alUpdateList.ToArray) & " WHERE [OrderID] = @OrderID"
            ' As in the whole-row overload, the caller owns the open connection and the
            ' transaction, and the command is enlisted in that transaction.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                With cmdToExecute
                    .CommandText = strSql
                    .Transaction = stTransaction
                    .CommandTimeout = 30

                    ' Define parameters
                    .Parameters.Add("@OrderID", SqlDbType.UniqueIdentifier)
                    ' @OrderID is added by this method and only drives the WHERE clause; the
                    ' caller's parameters supply every SET value.
                    .Parameters("@OrderID").Value = guidOrderID
                    ' The caller's SqlParameter objects are attached as they are, so their types,
                    ' sizes and values are used directly; a SqlParameter cannot belong to two
                    ' parameter collections at once, so pass new parameter objects on each call.
                    .Parameters.AddRange(aspParams)

                    ' Execute query
                    .ExecuteNonQuery()
                End With
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts propagate unchanged, as in the other Update.
            Throw
        Catch ex As Exception
            ' Other errors, including a failed '@' check above, are wrapped with the method name
            ' and keep the original as InnerException.
            Throw New ApplicationException("clsDbOrder.Update: Error updating record in table ""Order"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Public functions to get data table [Order]"

    '**********************************************************************
    ' Purpose   :   This function returns a data row from database table [Order]
    ' Inputs    :   Optional list of SQL parameters
    ' Outputs   :   Data row of database table [Order]
    '**********************************************************************
    Friend Shared Function GetDataRow() As clsDrOrder
        ' Stays Nothing unless the query returns a row, so callers must test the result for
        ' Nothing before using it.
        Dim drReturn As clsDrOrder = Nothing
        Try
            ' There is no WHERE or ORDER BY, so every row of [Order] is read and only the first is
            ' kept; without ORDER BY, SQL Server does not promise which row comes first.
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
            ' Read functions open their own connection instead of taking one from the caller, so
            ' they run outside any transaction used with Update.
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30

                        ' Fill loads every returned row into a typed clsDtOrder; because the
                        ' connection is already open, Fill leaves it open, and the Close below
                        ' ends it.
                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            Using dt As New clsDtOrder
                                daTemp.Fill(dt)
                                ' Only row 0 is kept. The CType to clsDrOrder depends on
                                ' clsDtOrder producing rows of that type, and a failed cast would
                                ' be wrapped by the catch.
                                If dt.Rows.Count > 0 Then
                                    ' Set return value
                                    drReturn = CType(dt.Rows(0), clsDrOrder)
                                End If
                            End Using 'dt
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                ' Close runs only on success; when an exception is thrown, leaving the Using block
                ' still disposes the connection.
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        ' Nothing when the table is empty.
        Return drReturn

    End Function
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrOrder
        Dim drReturn As clsDrOrder = Nothing
        Try
            Dim alWhereList As New List(Of String)
            ' Sql statement
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
            ' Check SQL parameters to see if we need WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any SQL is built; the exception is raised
                ' inside the Try and reaches the caller wrapped.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, and the rest is placed in brackets
                ' as the column name, so the caller's parameter names alone decide which columns
                ' are filtered.
                alWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If we need WHERE clause, then append to Sql statement
            If alWhereList.Count > 0 Then
                ' An empty parameter array adds no WHERE, so the call reads the whole table and
                ' returns its first row, as the parameterless overload does.
                strSql &= " WHERE " & Join(alWhereList.ToArray, " AND ")
            End If
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30
                        ' Add SQL parameters
                        .Parameters.AddRange(aspParams)

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            Using dt As New clsDtOrder
                                daTemp.Fill(dt)
                                ' A filter that matches several rows still yields only the first,
                                ' in whatever order the server returns them.
                                If dt.Rows.Count > 0 Then
                                    ' Set return value
                                    drReturn = CType(dt.Rows(0), clsDrOrder)
                                End If
                            End Using 'dt
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matches the filter.
        Return drReturn

    End Function
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrOrder
        Dim drReturn As clsDrOrder = Nothing
        Try
            Dim alWhereList As New List(Of String)
            ' Sql statement
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
            ' Check SQL parameters to see if we need WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice rests on the runtime type of Value, not on the declared SqlDbType; a
                ' Guid, Decimal, Boolean or DBNull value falls to the equality test.
                If TypeOf (spParam.Value) Is String Then
                    alWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Under SQL Server's default null handling, '=' against a DBNull value is
                    ' never true, so such a filter matches no rows.
                    alWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If we need WHERE clause, then append to Sql statement
            If alWhereList.Count > 0 Then
                ' Filters combine with AND, so a LIKE test and an equality test together keep only
                ' rows that meet both.
                strSql &= " WHERE " & Join(alWhereList.ToArray, " AND ")
            End If
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30
                        ' Add SQL parameters
                        .Parameters.AddRange(aspParams)

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            Using dt As New clsDtOrder
                                daTemp.Fill(dt)
                                ' A pattern that matches several orders still returns only the
                                ' first row the server sends.
                                If dt.Rows.Count > 0 Then
                                    ' Set return value
                                    drReturn = CType(dt.Rows(0), clsDrOrder)
                                End If
                            End Using 'dt
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function
    ''' <summary>
    ''' Fetches one order by its key and returns Nothing when no row has that OrderID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal guidOrderID As Guid) As clsDrOrder
        Dim drReturn As clsDrOrder = Nothing
        Try
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30
                        ' AddWithValue infers the parameter type from the Guid value, which maps
                        ' to uniqueidentifier, the same type the Update overloads declare for
                        ' @OrderID.
                        .Parameters.AddWithValue("@OrderID", guidOrderID)

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            Using dt As New clsDtOrder
                                daTemp.Fill(dt)
                                ' Only the first row is used; when OrderID values are unique, the
                                ' query returns at most one row anyway.
                                If dt.Rows.Count > 0 Then
                                    ' Set return value
                                    drReturn = CType(dt.Rows(0), clsDrOrder)
                                End If
                            End Using 'dt
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    '**********************************************************************
    ' Purpose   :   This function returns a data table from database table [Order]
    ' Inputs    :   Optional list of SQL parameters,
    '               Optional "Order By" column
    ' Outputs   :   Data table of database table [Order]
    '**********************************************************************
    Friend Shared Function GetDataTable() As clsDtOrder
        ' dtReturn is assigned only inside the Try; any failure throws, so the Return below is
        ' reached only after Fill has succeeded.
        Dim dtReturn As clsDtOrder
        Try
            ' Reads every row of [Order] in server order; an empty table gives an empty
            ' clsDtOrder, not Nothing.
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            ' Unlike the single-row functions, this table is not in a Using block,
                            ' because it is handed to the caller, who then owns it.
                            dtReturn = New clsDtOrder
                            daTemp.Fill(dtReturn)
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Returns all rows sorted by caller-supplied ORDER BY text such as 'OrderDate DESC,
    ''' OrderNumber'.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtOrder
        Dim dtReturn As clsDtOrder
        Try
            ' Column names in ORDER BY cannot be passed as SQL parameters, so the text is checked
            ' by GetCheckedOrderBy before it is spliced in; invalid text throws there, and the
            ' catch below wraps it.
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] ORDER BY " & GetCheckedOrderBy(strOrderBy)
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            dtReturn = New clsDtOrder
                            daTemp.Fill(dtReturn)
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtOrder
        Dim dtReturn As clsDtOrder
        Try
            Dim alWhereList As New List(Of String)
            ' Sql statement
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
            ' Check SQL parameters to see if we need WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Uses the same mapping as the single-row filter: the name without '@' becomes the
                ' bracketed column name.
                alWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If we need WHERE clause, then append to Sql statement
            If alWhereList.Count > 0 Then
                strSql &= " WHERE " & Join(alWhereList.ToArray, " AND ")
            End If
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30
                        ' Add SQL parameters
                        .Parameters.AddRange(aspParams)

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            dtReturn = New clsDtOrder
                            ' Every matching row is kept; no match gives an empty table, not
                            ' Nothing.
                            daTemp.Fill(dtReturn)
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    ''' <summary>
    ''' Combines the equality filter of GetDataTable with the checked sort of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtOrder
        Dim dtReturn As clsDtOrder
        Try
            Dim alWhereList As New List(Of String)
            ' Sql statement
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
            ' Check SQL parameters to see if we need WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' If we need WHERE clause, then append to Sql statement
            If alWhereList.Count > 0 Then
                strSql &= " WHERE " & Join(alWhereList.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE, the only place T-SQL accepts it; a
            ' null or empty sort text makes GetCheckedOrderBy throw, so this overload always needs
            ' a sort.
            strSql &= " ORDER BY " & GetCheckedOrderBy(strOrderBy)
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30
                        ' Add SQL parameters
                        .Parameters.AddRange(aspParams)

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            dtReturn = New clsDtOrder
                            daTemp.Fill(dtReturn)
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtOrder
        Dim dtReturn As clsDtOrder
        Try
            Dim alWhereList As New List(Of String)
            ' Sql statement
            Dim strSql As String = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"
            ' Check SQL parameters to see if we need WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values get LIKE and everything else gets equality, exactly as in
                ' GetDataRowLike.
                If TypeOf (spParam.Value) Is String Then
                    alWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' If we need WHERE clause, then append to Sql statement
            If alWhereList.Count > 0 Then
                strSql &= " WHERE " & Join(alWhereList.ToArray, " AND ")
            End If
            Using scConnect As New SqlConnection(PcsConnectionString)
                scConnect.Open()
                Using cmdToExecute As SqlCommand = scConnect.CreateCommand
                    With cmdToExecute
                        .CommandText = strSql
                        .CommandTimeout = 30
                        ' Add SQL parameters
                        .Parameters.AddRange(aspParams)

                        Using daTemp As New SqlDataAdapter(cmdToExecute)
                            dtReturn = New clsDtOrder
                            daTemp.Fill(dtReturn)
                        End Using 'daTemp
                    End With 'cmdToExecute
                End Using 'cmdToExecute
                scConnect.Close()
            End Using 'scConnect
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    '**********************************************************************
    ' Purpose   :   Accepts only column names of table [Order], each
    '               optionally followed by ASC or DESC
    '**********************************************************************
    Private Shared Function GetCheckedOrderBy(ByVal strOrderBy As String) As String
        ' The allowed names are this class's column-name constants, the same ones used to read row
        ' values in Update, so only those columns are accepted for sorting.
        Dim astrColumns() As String = {FieldNameOrderID, FieldNameOrderDate, FieldNameOrderRequiredDate, FieldNameOrderReceivedDate, FieldNameOperatorCode, FieldNameOrderIsCompleted, FieldNameOrderNote, FieldNameOrderIsExported, FieldNameOrderIsLocked, FieldNameOrderLockDatetime, FieldNameOrderIsInactive, FieldNameSupplierCode, FieldNameOrderNumber, FieldNameOrderInvoiceNumber, FieldNameOrderBillTo, FieldNameOrderShipTo, FieldNameOrderShippingCost, FieldNameOrderOtherCost, FieldNameOrderInternalNote, FieldNameOrderShipTo1, FieldNameOrderShipTo2, FieldNameOrderShipTo3, FieldNameOrderIsCollect, FieldNameOrderTemperature}
        ' The text is split on commas and each part is checked on its own; a null text becomes an
        ' empty string, whose single empty part fails the pattern and throws.
        For Each strPart As String In If(strOrderBy, "").Split(","c)
            ' Each part must be one word, optionally in square brackets and optionally followed by
            ' ASC or DESC in any case, with spaces allowed around it: ' [OrderDate] desc' passes
            ' with group 1 = OrderDate, while 'LEN(OrderNote)' fails the pattern.
            Dim mSort As Match = Regex.Match(strPart, "^\s*\[?(\w+)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase)
            ' The column lookup ignores case, so 'orderdate ASC' is accepted, while a part such as
            ' '1' matches the pattern but fails the lookup; one bad part rejects the whole text,
            ' and the message quotes the full input.
            If Not mSort.Success OrElse Not astrColumns.Contains(mSort.Groups(1).Value, StringComparer.OrdinalIgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next
        ' The original text is returned unchanged rather than rebuilt from the matches, so its
        ' brackets, spacing and case reach the SQL exactly as given; for 'OrderDate DESC,
        ' [OrderNumber]' both parts pass, and that same string follows ORDER BY.
        Return strOrderBy
    End Function

#End Region

End Class
