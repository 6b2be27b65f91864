' Reads rows of the [Order] table through a connection and transaction the caller already holds,
' returning them as a single typed row, a typed table or a typed dataset. Every method selects the
' same fixed column list. A method may add a WHERE clause built from the names of the SqlParameter
' objects passed in, and an ORDER BY produced by BuildOrderBy, which accepts only listed column
' names. The query runs through a SqlDataAdapter with a 30-second timeout. Any failure other than
' a thread abort is rethrown as an ApplicationException that carries the original as its inner
' exception, so callers handle one exception type.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbOrder

    ''' <summary>
    ''' Returns the first [Order] row matching every supplied parameter, or Nothing when none match.
    ''' String values are compared with LIKE, so the caller's own % and _ wildcards apply; other
    ''' values are compared with =. With no parameters there is no WHERE clause, so the first row of
    ''' the whole table is returned. No ORDER BY is issued, so when several rows match, the server
    ''' decides which one comes first.
    ''' </summary>
    Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrOrder

        ' Stays Nothing unless the query returns at least one row, which is how callers detect a
        ' miss.
        Dim drOrder As clsDrOrder = Nothing

        Try

            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lststrWhere As New List(Of String)

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            ' Each parameter name, minus its '@', is used as the column name, so a caller filters
            ' on column X by passing a parameter named @X. A name that is not a column of [Order]
            ' makes the server reject the query, and that error surfaces as the wrapped
            ' ApplicationException below.
            For Each spParam In aspParams
                ' The '@' check runs before anything is sent, because the same name serves as the
                ' SQL placeholder and, once stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TypeOf Nothing Is String and TypeOf DBNull.Value Is String are both False, so a
                ' null value falls to the = branch. Under SQL Server's default ANSI_NULLS setting,
                ' = NULL is not true, so such a filter matches no rows.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends. For example, @SupplierCode with value 'AB%'
                    ' yields [SupplierCode] LIKE @SupplierCode, matching every code that starts
                    ' with AB; a value without wildcards acts like an equality test.
                    lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Terms are ANDed, so @SupplierCode plus @OrderIsCompleted gives WHERE [SupplierCode]
            ' LIKE @SupplierCode AND [OrderIsCompleted] = @OrderIsCompleted. An empty list leaves
            ' the SELECT unfiltered.
            If lststrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' Attaching the caller's transaction lets this read see that transaction's uncommitted
            ' changes. It also satisfies SqlClient, which refuses to run a command on a connection
            ' with a pending local transaction unless that transaction is attached.
            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                ' After thirty seconds SqlClient cancels the query, and the timeout error is
                ' wrapped by the Catch below.
                sqlCmd.CommandTimeout = 30
                ' The same SqlParameter objects that named the WHERE terms are attached, so each
                ' placeholder pairs with its value by name. ADO.NET rejects a parameter that
                ' another command's collection already holds.
                sqlCmd.Parameters.AddRange(aspParams)

                Using adp As New SqlDataAdapter(sqlCmd)

                    ' The typed table is disposed on exit, but the row reference taken from it is
                    ' what the method returns.
                    Using tblValues As New clsDtOrder

                        ' Fill loads every matching row onto the caller's connection, even though
                        ' only the first is kept.
                        adp.Fill(tblValues)
                        If tblValues.Rows.Count > 0 Then
                            ' The cast relies on clsDtOrder creating clsDrOrder rows; otherwise
                            ' the InvalidCastException is wrapped by the Catch.
                            drOrder = CType(tblValues.Rows(0), clsDrOrder)
                        End If
                    End Using
                End Using
            End Using
        Catch thrd As ThreadAbortException
            ' A thread abort is rethrown as is, so it is not turned into an ApplicationException
            ' like other failures.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so the
            ' SqlException details survive.
            Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return drOrder

    End Function
    ''' <summary>
    ''' Fetches one [Order] row by its OrderID, or returns Nothing when no row has that id. The id
    ''' is sent as a parameter, not concatenated into the SQL text.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, guidOrderID As System.Guid) As clsDrOrder

        Dim strSelect As String
        Dim drOrder As clsDrOrder = Nothing

        Try

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                ' AddWithValue infers the parameter's SQL type from the Guid value.
                sqlCmd.Parameters.AddWithValue("@OrderID", guidOrderID)

                Using adp As New SqlDataAdapter(sqlCmd)

                    Using tblValues As New clsDtOrder

                        adp.Fill(tblValues)
                        ' If several rows share the OrderID, only the first one returned is kept.
                        If tblValues.Rows.Count > 0 Then
                            drOrder = CType(tblValues.Rows(0), clsDrOrder)
                        End If
                    End Using
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return drOrder
    End Function
    ''' <summary>
    ''' Returns every row of [Order], unfiltered and unsorted. When the table has no rows, the
    ''' result is an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder

        Try

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30

                Using adp As New SqlDataAdapter(sqlCmd)

                    ' A new table is created per call, so callers never share the returned
                    ' instance.
                    tblOrder = New clsDtOrder
                    ' Fill leaves the connection in the state it found it: it opens a closed
                    ' connection and closes it afterwards, and it leaves an open one open, as it
                    ' must be when a transaction is supplied.
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder

    End Function
    'Restituisce i dati dell'anagrafica Order in un datatable ordinato secondo il parametro strOrderBy
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder

        Try

            ' BuildOrderBy runs while the text is built, before any command exists. An unknown
            ' column or direction throws here and is wrapped by the Catch, so the message carries
            ' both texts. For example, 'OrderDate desc' yields ORDER BY [OrderDate] DESC.
            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] ORDER BY " & BuildOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30

                Using adp As New SqlDataAdapter(sqlCmd)

                    tblOrder = New clsDtOrder
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder

    End Function
    'Restituisce i dati dell'anagrafica Order nella variabile tblOrder. Tutti i parametri opzionali passati sono tradotti in una condizione AND nella WHERE.
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder
        Dim spParam As SqlParameter

        Try

            Dim lststrWhere As New List(Of String)

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            ' Unlike the Like variants, every parameter here becomes an equality test, even for
            ' strings, so a '%' in a value is compared as an ordinary character.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters there is no WHERE, so the call returns the whole table like the
            ' parameterless overload.
            If lststrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                ' Parameters are attached after the SQL text is final; their names must match the
                ' placeholders just written.
                sqlCmd.Parameters.AddRange(aspParams)

                Using adp As New SqlDataAdapter(sqlCmd)

                    tblOrder = New clsDtOrder
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder

    End Function
    'Restituisce i dati dell'anagrafica Order nella variabile tblOrder. Tutti i parametri opzionali passati sono tradotti in una condizione AND nella WHERE. Vengono elencati in tabella ordinati secondo il parametro strOrderBy
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder
        Dim spParam As SqlParameter

        Try

            Dim lststrWhere As New List(Of String)

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lststrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE because SQL requires that order. For
            ' example, @SupplierCode with 'OrderDate DESC' gives WHERE [SupplierCode] =
            ' @SupplierCode ORDER BY [OrderDate] DESC.
            strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using adp As New SqlDataAdapter(sqlCmd)

                    tblOrder = New clsDtOrder
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder

    End Function

    ''' <summary>
    ''' Returns all [Order] rows matching every parameter, with string values matched by LIKE and
    ''' others by =, in server order. The result is an empty table when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder
        Dim spParam As SqlParameter

        Try

            Dim lststrWhere As New List(Of String)

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice of LIKE depends on the runtime type of Value, not on the parameter's
                ' SqlDbType, so a String value gets LIKE whatever SQL type the parameter declares.
                If TypeOf spParam.Value Is String Then
                    lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lststrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using adp As New SqlDataAdapter(sqlCmd)

                    tblOrder = New clsDtOrder
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder

    End Function

    ''' <summary>
    ''' Applies the same filtering as GetDataTableLike, with the rows sorted by the validated
    ''' strOrderBy expression.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder
        Dim spParam As SqlParameter

        Try

            Dim lststrWhere As New List(Of String)

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lststrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            ' The sort is validated only after the WHERE terms are built, so a name missing its
            ' '@' is reported before a bad sort expression.
            strSelect &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using adp As New SqlDataAdapter(sqlCmd)

                    tblOrder = New clsDtOrder
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder

    End Function

    ''' <summary>
    ''' Returns the [Order] rows whose OrderID equals the given id as a table, for callers that work
    ''' with tables rather than single rows; the table is empty when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction, guidOrderID As System.Guid) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder

        Try

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@OrderID", guidOrderID)

                Using adp As New SqlDataAdapter(sqlCmd)

                    tblOrder = New clsDtOrder
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder
    End Function
    ''' <summary>
    ''' Performs the OrderID table lookup, with the matches sorted by the validated strOrderBy
    ''' expression.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, guidOrderID As System.Guid) As clsDtOrder

        Dim strSelect As String
        Dim tblOrder As clsDtOrder

        Try

            ' WHERE precedes ORDER BY in the fixed text, and an invalid sort throws while the
            ' string is built, before any command is created.
            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID ORDER BY " & BuildOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@OrderID", guidOrderID)

                Using adp As New SqlDataAdapter(sqlCmd)

                    tblOrder = New clsDtOrder
                    adp.Fill(tblOrder)
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return tblOrder
    End Function
    ''' <summary>
    ''' Returns every [Order] row inside a new clsDsOrder dataset rather than as a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsOrder

        Dim strSelect As String
        Dim dsOrder As clsDsOrder

        Try

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30

                Using adp As New SqlDataAdapter(sqlCmd)

                    dsOrder = New clsDsOrder
                    ' The source table name "Order" tells the adapter which DataTable of the
                    ' dataset to load; if the dataset has no table of that name, Fill creates one.
                    adp.Fill(dsOrder, "Order")
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dsOrder

    End Function
    ''' <summary>
    ''' Returns the whole table in a dataset, sorted by the validated strOrderBy expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsOrder

        Dim strSelect As String
        Dim dsOrder As clsDsOrder

        Try

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] ORDER BY " & BuildOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30

                Using adp As New SqlDataAdapter(sqlCmd)

                    dsOrder = New clsDsOrder
                    adp.Fill(dsOrder, "Order")
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dsOrder
    End Function
    ''' <summary>
    ''' Dataset version of the parameter filter: each parameter becomes an equality term ANDed into
    ''' the WHERE, and with no parameters all rows are returned.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsOrder

        Dim strSelect As String
        Dim dsOrder As clsDsOrder
        Dim spParam As SqlParameter

        Try

            Dim lststrWhere As New List(Of String)

            strSelect = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lststrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lststrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lststrWhere.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using adp As New SqlDataAdapter(sqlCmd)

                    dsOrder = New clsDsOrder
                    adp.Fill(dsOrder, "Order")
                End Using
            End Using
        Catch thrd As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
        End Try

        Return dsOrder

    End Function

    ''' <summary>
    ''' Turns a caller's comma-separated sort list into ORDER BY text containing only column names
    ''' from the fixed list plus ASC or DESC, and throws ApplicationException for anything else.
    ''' Each term is a column name, optionally in square brackets, optionally followed by ASC or
    ''' DESC, all matched case-insensitively. For example, 'orderdate desc, [SupplierCode]' becomes
    ''' '[OrderDate] DESC, [SupplierCode]'.
    ''' </summary>
    Private Shared Function BuildOrderBy(strOrderBy As String) As String

        ' Lists the same columns as the SELECTs above; a column added to the queries cannot be
        ' sorted on until it is added here too.
        Dim astrColumns() As String = {"OrderID", "OrderDate", "OrderRequiredDate", "OrderReceivedDate", "OperatorCode", "OrderIsCompleted", "OrderNote", "OrderIsExported", "OrderIsLocked", "OrderLockDatetime", "OrderIsInactive", "SupplierCode", "OrderNumber", "OrderInvoiceNumber", "OrderBillTo", "OrderShipTo", "OrderShippingCost", "OrderOtherCost", "OrderInternalNote", "OrderShipTo1", "OrderShipTo2", "OrderShipTo3", "OrderIsCollect", "OrderTemperature"}
        Dim lststrTerms As New List(Of String)

        ' Splitting on every comma means an empty input, a doubled comma or a trailing comma
        ' produces an empty term, which the length check rejects. A Nothing argument fails on
        ' Split with a NullReferenceException, which the calling method wraps.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces and tabs both separate name from direction, and RemoveEmptyEntries allows any
            ' amount of whitespace between them. A bracketed name containing a space, such as
            ' [Order Date], splits into two parts and then fails the direction check.
            Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means an empty term; three or more means extra words such as 'OrderDate
            ' DESC NULLS'.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' Brackets are stripped only when both are present and something is inside.
            ' '[OrderDate]' becomes 'OrderDate', while '[]' or '[OrderDate' stay as typed and then
            ' fail the lookup.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' The lookup ignores case, but the output uses the spelling from astrColumns, so
            ' 'orderdate' is emitted as [OrderDate].
            Dim intIndex As Integer = Array.FindIndex(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If intIndex < 0 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Left empty when no direction is given, so SQL Server applies its ascending default.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            End If
            ' The column is re-bracketed from the list entry, so no caller text reaches the SQL
            ' other than a validated ASC or DESC.
            lststrTerms.Add("[" & astrColumns(intIndex) & "]" & strDirection)
        Next

        ' Terms keep the caller's order, which sets sort priority: 'SupplierCode, OrderDate DESC'
        ' sorts by supplier first, then by newest date within each supplier.
        Return Join(lststrTerms.ToArray, ", ")

    End Function

End Class
