Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbOrderDetails

#Region " Methods "

    ''' <summary>
    ''' Returns the first clsDrOrderDetails row matching the input parameters (exact match).
    ''' </summary>
    ''' <param name="aspParams">The filter parameters; each name must match a column prefixed with '@'.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrOrderDetails
    
        Try
        
            Dim strSQL As String
            ' Filters are joined with AND, so a row must match all of them. With an empty
            ' ParamArray no WHERE is added and the first row of the whole table is returned.
            Dim astrWhere As New Generic.List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' This exception is raised inside the Try, so the catch below wraps it again and
                ' the caller sees this text inside the wrapped message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes every leading and trailing '@', so "@fldOrderID" becomes
                ' "[fldOrderID] = @fldOrderID". The name without '@' must be a column of
                ' OrderDetails, or the server rejects the query.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Assign the WHERE clause
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same as the SqlCommand default. A longer fill fails with a
                ' timeout SqlException that the catch below wraps.
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddRange(aspParams)

                ' AddRange attached the caller's SqlParameter objects to this command's
                ' collection. SqlClient refuses to add a parameter that already belongs to another
                ' collection, so each call needs its own parameter objects.
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' The SELECT has no ORDER BY, so when several rows match, the query does not
                    ' fix which one comes back first.
                    Using dtTable As New clsDtOrderDetails
                        ' Load the data into the DataTable
                        daAdapter.Fill(dtTable)

                        ' Optimistically assume that there is at most a single row
                        If dtTable.Rows.Count > 0 Then Return CType(dtTable.Rows(0), clsDrOrderDetails)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            ' Every other failure, including the '@' check above, becomes an ApplicationException
            ' that keeps the original as InnerException.
            Throw New ApplicationException("clsDbOrderDetails.GetDataRow: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        ' Reached only when no row matched; every failure leaves through a Throw instead.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first clsDrOrderDetails row matching the input parameters (LIKE for string values).
    ''' </summary>
    ''' <param name="aspParams">The filter parameters; each name must match a column prefixed with '@'.</param>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrOrderDetails

        Try

            Dim strSQL As String
            ' As in GetDataRow, filters are ANDed and an empty ParamArray reads the whole table.
            Dim astrWhere As New Generic.List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A string value is used as a pattern: % and _ in it act as wildcards. So
                    ' "AB%" on @fldProductCode matches every code starting with AB, and a value
                    ' without wildcards matches like equality.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value, stay as equality. "= NULL" is
                    ' never true under the default ANSI_NULLS setting, so a DBNull filter returns
                    ' no rows.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Assign the WHERE clause
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddRange(aspParams)

                ' The caller's parameter objects now belong to this command, so they cannot be
                ' passed again to another call.
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' No ORDER BY here either, so with several matches the row returned is not
                    ' fixed by the query.
                    Using dtTable As New clsDtOrderDetails
                        ' Load the data into the DataTable
                        daAdapter.Fill(dtTable)

                        ' Optimistically assume that there is at most a single row
                        If dtTable.Rows.Count > 0 Then Return CType(dtTable.Rows(0), clsDrOrderDetails)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataRow: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the clsDrOrderDetails row of the given order and product.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldOrderID As Int64, ByVal strfldProductCode As String) As clsDrOrderDetails
    
        ' Both keys are bound as parameters, so only their values vary and the statement text
        ' stays fixed.
        Try
        
            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                ' A Nothing product code leaves the parameter without a value. The server then
                ' rejects the command as missing @fldProductCode, and the catch wraps that
                ' failure.
                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Using dtTable As New clsDtOrderDetails
                        ' Load the data into the DataTable
                        daAdapter.Fill(dtTable)

                        ' Optimistically assume that there is at most a single row
                        If dtTable.Rows.Count > 0 Then Return CType(dtTable.Rows(0), clsDrOrderDetails)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataRow: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a clsDtOrderDetails filled with all the rows of the 'OrderDetails' table
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtOrderDetails
        ' Returns an empty table, not Nothing, when OrderDetails has no rows; failures come back
        ' as ApplicationException.
        Try

            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' Not in a Using block: the filled table is handed to the caller, who owns and
                    ' disposes it from here.
                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a clsDtOrderDetails filled with all the rows of the 'OrderDetails' table, sorted
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtOrderDetails
        Try

            Dim strSQL As String

            ' CheckOrderBy runs while the statement text is built, so an invalid order text throws
            ' before the command is created and reaches the caller wrapped by the catch below.
            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a clsDtOrderDetails filled with the rows specified by the input parameters
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtOrderDetails
        ' An empty ParamArray adds no WHERE clause and returns every row.
        Try

            Dim strSQL As String
            Dim astrWhere As New Generic.List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Assign the WHERE clause
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddRange(aspParams)

                ' The same SqlParameter objects cannot be added to a second command, so callers
                ' pass fresh ones each time.
                Using daAdapter As New SqlDataAdapter(cmCommand)

                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Same filtering as the parameter overload of GetDataTable, with ORDER BY appended after the
    ''' WHERE clause. The order text is checked by CheckOrderBy before the command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtOrderDetails
        Try

            Dim strSQL As String
            Dim astrWhere As New Generic.List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Assign the WHERE clause
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' Assign the ORDER BY clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a clsDtOrderDetails filled with the rows specified by the input parameters (LIKE for string values)
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtOrderDetails
        ' String values are matched with LIKE and all other values with equality. An empty
        ' ParamArray returns the whole table.
        Try

            Dim strSQL As String
            Dim astrWhere As New Generic.List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Assign the WHERE clause
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Like GetDataTableLike, then sorted by the checked ORDER BY text appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtOrderDetails
        Try

            Dim strSQL As String
            Dim astrWhere As New Generic.List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Assign the WHERE clause
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")

            ' Assign the ORDER BY clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a clsDtOrderDetails filled with the rows of the given order and product
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldOrderID As Int64, ByVal strfldProductCode As String) As clsDtOrderDetails
        ' Returns every row matching both keys in a new table owned by the caller, possibly with
        ' no rows.
        Try

            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                ' A Nothing product code leaves @fldProductCode without a value, and the server
                ' rejects the command.
                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' The sort applies only within the rows of one order and product pair.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldOrderID As Int64, ByVal strfldProductCode As String) As clsDtOrderDetails
        Try

            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode" & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Add the filter parameters
                cmCommand.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                ' As in the unsorted overload, a Nothing product code makes the server reject the
                ' command.
                cmCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daAdapter As New SqlDataAdapter(cmCommand)

                    Dim dtOrderDetails As New clsDtOrderDetails

                    ' Load the data into the DataTable
                    daAdapter.Fill(dtOrderDetails)

                    Return dtOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns a clsDsOrderDetails filled with all the rows of the 'OrderDetails' table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsOrderDetails
        Try

            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' Fill with "OrderDetails" puts the rows into the data set's table of that
                    ' name, adding a new table if the set has none. The name must match the typed
                    ' set's table for its typed rows to be filled.
                    Dim dsOrderDetails As New clsDsOrderDetails

                    ' Load the data into the DataSet
                    daAdapter.Fill(dsOrderDetails, "OrderDetails")

                    Return dsOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a clsDsOrderDetails filled with all the rows of the 'OrderDetails' table, sorted
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsOrderDetails
        Try

            Dim strSQL As String

            ' An empty or Nothing order text fails the check and throws.
            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Execute the command
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' Rows land in the set's "OrderDetails" table, as in GetDataSet, and the set
                    ' is owned by the caller.
                    Dim dsOrderDetails As New clsDsOrderDetails

                    ' Load the data into the DataSet
                    daAdapter.Fill(dsOrderDetails, "OrderDetails")

                    Return dsOrderDetails
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Let thread aborts pass through unchanged
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function


#End Region

End Class
