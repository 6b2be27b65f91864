Option Explicit On
Option Strict On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbOrder


#Region " FillLike "


    ''' <summary>
    ''' FillLike overloaded procedure: fills a strongly-typed dataset from the table.
    ''' Adds a LIKE clause for string fields if a string (not Nothing) is passed for that parameter.
    ''' Defaults to = comparison if Nothing is passed.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly typed dataset to fill.</param>
    ''' <remarks>Values to match must be passed in the parameters</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strQuery As String
            Dim spCurrentParameter As SqlParameter

            ' Create a List of strings to store the assembled WHERE clause elements.
            Dim lstWhereClauseElements As New List(Of String)

            ' Create the string for the query.
            strQuery = _
                "SELECT " & _
                "[OrderID], " & _
                "[OrderDate], " & _
                "[OrderRequiredDate], " & _
                "[OrderReceivedDate], " & _
                "[OperatorCode], " & _
                "[OrderIsCompleted], " & _
                "[OrderNote], " & _
                "[OrderIsExported], " & _
                "[OrderIsLocked], " & _
                "[OrderLockDatetime], " & _
                "[OrderIsInactive], " & _
                "[SupplierCode], " & _
                "[OrderNumber], " & _
                "[OrderInvoiceNumber], " & _
                "[OrderBillTo], " & _
                "[OrderShipTo], " & _
                "[OrderShippingCost], " & _
                "[OrderOtherCost], " & _
                "[OrderInternalNote], " & _
                "[OrderShipTo1], " & _
                "[OrderShipTo2], " & _
                "[OrderShipTo3], " & _
                "[OrderIsCollect], " & _
                "[OrderTemperature] " & _
                "FROM [Order]"

            ' Loop through the passed parameters -- we will add each expression to the lstWhereClauseElements.
            For Each spCurrentParameter In aspParams

                ' Check to see if the first character is "@". If not, throw an exception.
                If (spCurrentParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spCurrentParameter.ParameterName)
                End If

                ' Strings are compared with LIKE, all other values with =.
                If TypeOf spCurrentParameter.Value Is String Then
                    lstWhereClauseElements.Add("[" & spCurrentParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                                                    spCurrentParameter.ParameterName)
                Else
                    lstWhereClauseElements.Add("[" & spCurrentParameter.ParameterName.Trim("@"c) & "] = " & _
                                                    spCurrentParameter.ParameterName)
                End If

            Next 'spCurrentParameter

            ' Check to see if there are at least one element in lstWhereClauseElements.
            If lstWhereClauseElements.Count > 0 Then
                ' Yes, assemble the WHERE clause and add it to the strQuery.
                strQuery &= " WHERE " & Join(lstWhereClauseElements.ToArray(), " AND ")

            End If 'lstWhereClauseElements.Count > 0

            ' Create the Command and Parameter objects.
            Using cmdToExecute As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                ' We have a 30-second SQL Command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add the parameter list to the command object.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataTable.
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the DataTable.
                    daToFill.Fill(dsDataSet, "Order")

                End Using

            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Fill: Error retrieving data from table ""Order"": " & _
                ex.Message, ex)

        End Try

    End Sub 'FillLike


    ''' <summary>
    ''' FillLike overloaded procedure: fills a strongly-typed dataset from the table.
    ''' Adds a LIKE clause for string fields if a string (not Nothing) is passed for that parameter. 
    ''' Defaults to = comparison if Nothing is passed.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly typed dataset to fill.</param>
    ''' <remarks>Values to match must be passed in the parameters</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strQuery As String
            Dim spCurrentParameter As SqlParameter

            ' Create a List of strings to store the assembled WHERE clause elements.
            Dim lstWhereClauseElements As New List(Of String)

            ' Create the string for the query.
            strQuery = _
                "SELECT " & _
                "[OrderID], " & _
                "[OrderDate], " & _
                "[OrderRequiredDate], " & _
                "[OrderReceivedDate], " & _
                "[OperatorCode], " & _
                "[OrderIsCompleted], " & _
                "[OrderNote], " & _
                "[OrderIsExported], " & _
                "[OrderIsLocked], " & _
                "[OrderLockDatetime], " & _
                "[OrderIsInactive], " & _
                "[SupplierCode], " & _
                "[OrderNumber], " & _
                "[OrderInvoiceNumber], " & _
                "[OrderBillTo], " & _
                "[OrderShipTo], " & _
                "[OrderShippingCost], " & _
                "[OrderOtherCost], " & _
                "[OrderInternalNote], " & _
                "[OrderShipTo1], " & _
                "[OrderShipTo2], " & _
                "[OrderShipTo3], " & _
                "[OrderIsCollect], " & _
                "[OrderTemperature] " & _
                "FROM [Order]"

            ' Loop through the passed parameters -- we will add each expression to the lstWhereClauseElements.
            For Each spCurrentParameter In aspParams

                ' Check to see if the first character is "@". If not, throw an exception.
                If (spCurrentParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spCurrentParameter.ParameterName)
                End If

                ' Strings are compared with LIKE, all other values with =.
                If TypeOf spCurrentParameter.Value Is String Then
                    lstWhereClauseElements.Add("[" & spCurrentParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                                                    spCurrentParameter.ParameterName)
                Else
                    lstWhereClauseElements.Add("[" & spCurrentParameter.ParameterName.Trim("@"c) & "] = " & _
                                                    spCurrentParameter.ParameterName)
                End If

            Next 'spCurrentParameter

            ' Check to see if there are at least one element in lstWhereClauseElements.
            If lstWhereClauseElements.Count > 0 Then
                ' Yes, assemble the WHERE clause and add it to the strQuery.
                strQuery &= " WHERE " & Join(lstWhereClauseElements.ToArray(), " AND ")

            End If 'lstWhereClauseElements.Count > 0

            ' Add the sort order.
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command and Parameter objects.
            Using cmdToExecute As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                ' We have a 30-second SQL Command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add the parameter list to the command object.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataTable.
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the DataTable.
                    daToFill.Fill(dsDataSet, "Order")

                End Using

            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Fill: Error retrieving data from table ""Order"": " & _
                ex.Message, ex)

        End Try

    End Sub 'FillLikeSort


#End Region


#Region " Fill "


    ''' <summary>
    ''' Fill procedure: fills a strongly-typed dataset from the table.
    ''' Filled by the OrderID parameter.
    ''' </summary>
    ''' <param name="dsDataSet">Strongly typed dataset to fill.</param>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="stTransaction">Optional reference to the Transaction to use.</param>
    ''' <param name="guidOrderID">Filter parameter for query.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidOrderID As System.Guid)

        Try

            ' Create the string for the query.
            Dim strQuery As String = _
                "SELECT " & _
                "[OrderID], " & _
                "[OrderDate], " & _
                "[OrderRequiredDate], " & _
                "[OrderReceivedDate], " & _
                "[OperatorCode], " & _
                "[OrderIsCompleted], " & _
                "[OrderNote], " & _
                "[OrderIsExported], " & _
                "[OrderIsLocked], " & _
                "[OrderLockDatetime], " & _
                "[OrderIsInactive], " & _
                "[SupplierCode], " & _
                "[OrderNumber], " & _
                "[OrderInvoiceNumber], " & _
                "[OrderBillTo], " & _
                "[OrderShipTo], " & _
                "[OrderShippingCost], " & _
                "[OrderOtherCost], " & _
                "[OrderInternalNote], " & _
                "[OrderShipTo1], " & _
                "[OrderShipTo2], " & _
                "[OrderShipTo3], " & _
                "[OrderIsCollect], " & _
                "[OrderTemperature] " & _
                "FROM [Order] " & _
                "WHERE [OrderID] = @OrderID"


            ' Create the Command and Parameter objects.
            Using cmdToExecute As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)

                ' We have a 30-second SQL Command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@OrderID", guidOrderID)

                ' Create the DataAdapter & DataTable.
                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill the DataTable.
                    daToFill.Fill(dsDataSet, "Order")

                End Using

            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Fill: Error retrieving data from table ""Order"": " & _
                ex.Message, ex)

        End Try
    End Sub 'Fill


#End Region

 
#Region " Delete "


    ''' <summary>
    ''' Delete overloaded procedure: deletes a row from the table.
    ''' Deletes by OrderID parameter.
    ''' </summary>
    ''' <param name="guidOrderID">Filter parameter for query.</param>
    Friend Shared Sub Delete(ByVal guidOrderID As System.Guid)

        Try
            ' Create the string for the query.
            Dim strQuery As String = _
                "DELETE FROM [Order] " & _
                "WHERE [OrderID] = @OrderID"


            ' Create the Connection, Command and Parameter objects.
            Using cnDatabase As SqlConnection = _
                New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                cnDatabase.Open()

                Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strQuery, cnDatabase)

                    ' We have a 30-second SQL Command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Add parameters.
                    cmdToExecute.Parameters.AddWithValue("@OrderID", guidOrderID)

                    ' Execute the non-query.                
                    cmdToExecute.ExecuteNonQuery()

                End Using 'cmdToExecute

                ' Close the connection.
                cnDatabase.Close()

            End Using 'cnDatabase
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Delete: Error deleting data from table ""Order"": " & _
                ex.Message, ex)

        End Try

    End Sub 'Delete


    ''' <summary>
    ''' Delete overloaded procedure: deletes a row from the table.
    ''' Deletes by the field(s) passed in the parameters (aspParams).
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Create the string for the query.
            Dim strQuery As String = _
            "DELETE FROM [Order]"

            ' Create a List of strings to store the assembled WHERE clause elements.
            Dim lstWhereClauseElements As New List(Of String)

            ' Create the Connection, Command and Parameter objects.
            Using cnDatabase As SqlConnection = _
                New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection.
                cnDatabase.Open()

                ' Loop through the passed parameters -- we will add each expression to the lstWhereClauseElements.
                For Each spCurrentParameter As SqlParameter In aspParams

                    ' Check to see if the first character is "@". If not, throw an exception.
                    If (spCurrentParameter.ParameterName.StartsWith("@") = False) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                       spCurrentParameter.ParameterName)
                    End If

                    ' Add the expression to the lstWhereClauseElements.
                    lstWhereClauseElements.Add("[" & spCurrentParameter.ParameterName.Trim("@"c) & "] = " & _
                                                    spCurrentParameter.ParameterName)

                Next 'spCurrentParameter

                ' Check to see if there are at least one element in lstWhereClauseElements.
                If lstWhereClauseElements.Count > 0 Then
                    ' Yes, assemble the WHERE clause and add it to the strQuery.
                    strQuery &= " WHERE " & Join(lstWhereClauseElements.ToArray(), " AND ")

                End If 'lstWhereClauseElements.Count > 0

                ' Now that we have assembled the WHERE clause, we see the final SQL:
                ' strQuery = DELETE FROM ... WHERE [something] = @something AND [something_else] = @something_else ...

                Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strQuery, cnDatabase)

                    ' We have a 30-second SQL Command timeout.
                    cmdToExecute.CommandTimeout = 30

                    ' Add the parameter list to the command object.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' Execute the non-query.
                    cmdToExecute.ExecuteNonQuery()

                End Using 'cmdToExecute

                ' Close the connection.
                cnDatabase.Close()

            End Using 'cnDatabase

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Delete: Error deleting data from table ""Order"": " & _
                ex.Message, ex)

        End Try

    End Sub 'Delete


    ''' <summary>
    ''' Delete overloaded procedure: deletes a row from the table.
    ''' Deletes by OrderID parameter.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="guidOrderID">Filter parameter for query.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal guidOrderID As System.Guid)

        Try
            ' Create the string for the query.
            Dim strQuery As String = _
                "DELETE FROM [Order] " & _
                "WHERE [OrderID] = @OrderID"


            ' Create the Command and Parameter objects.

            Using cmdToExecute As SqlCommand = _
                New SqlCommand(strQuery, scConnection)

                ' We have a 30-second SQL Command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@OrderID", guidOrderID)

                ' Execute the non-query.                
                cmdToExecute.ExecuteNonQuery()

            End Using 'cmdToExecute


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Delete: Error deleting data from table ""Order"": " & _
                ex.Message, ex)

        End Try
    End Sub 'Delete


    ''' <summary>
    ''' Delete overloaded procedure: deletes a row from the table.
    ''' Deletes by the field(s) passed in the parameters (aspParams).
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Create the string for the query.
            Dim strQuery As String = _
            "DELETE FROM [Order]"

            ' Create a List of strings to store the assembled WHERE clause elements.
            Dim lstWhereClauseElements As New List(Of String)

            ' Loop through the passed parameters -- we will add each expression to the lstWhereClauseElements.
            For Each spCurrentParameter As SqlParameter In aspParams

                ' Check to see if the first character is "@". If not, throw an exception.
                If (spCurrentParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spCurrentParameter.ParameterName)
                End If

                ' Add the expression to the lstWhereClauseElements.
                lstWhereClauseElements.Add("[" & spCurrentParameter.ParameterName.Trim("@"c) & "] = " & _
                                                spCurrentParameter.ParameterName)

            Next 'spCurrentParameter

            ' Check to see if there are at least one element in lstWhereClauseElements.
            If lstWhereClauseElements.Count > 0 Then
                ' Yes, assemble the WHERE clause and add it to the strQuery.
                strQuery &= " WHERE " & Join(lstWhereClauseElements.ToArray(), " AND ")

            End If 'lstWhereClauseElements.Count > 0

            ' Now that we have assembled the WHERE clause, we see the final SQL:
            ' strQuery = DELETE FROM ... WHERE [something] = @something AND [something_else] = @something_else ...

            Using cmdToExecute As SqlCommand = _
                New SqlCommand(strQuery, scConnection)

                ' We have a 30-second SQL Command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add the parameter list to the command object.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the non-query.
                cmdToExecute.ExecuteNonQuery()

            End Using 'cmdToExecute


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Delete: Error deleting data from table ""Order"": " & _
                ex.Message, ex)

        End Try

    End Sub 'Delete


    ''' <summary>
    ''' Delete overloaded procedure: deletes a row from the table.
    ''' Deletes by OrderID parameter.
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="stTransaction">Optional reference to the Transaction to use.</param>
    ''' <param name="guidOrderID">Filter parameter for query.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidOrderID As System.Guid)

        Try
            ' Create the string for the query.
            Dim strQuery As String = _
                "DELETE FROM [Order] " & _
                "WHERE [OrderID] = @OrderID"


            ' Create the Command and Parameter objects.
            Using cmdToExecute As SqlCommand = _
                New SqlCommand(strQuery, scConnection, stTransaction)

                ' We have a 30-second SQL Command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@OrderID", guidOrderID)

                ' Execute the non-query.                
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Delete: Error deleting data from table ""Order"": " & _
                ex.Message, ex)

        End Try

    End Sub 'Delete


    ''' <summary>
    ''' Delete overloaded procedure: deletes a row from the table.
    ''' Deletes by the field(s) passed in the parameters (aspParams).
    ''' </summary>
    ''' <param name="scConnection">Connection to database.</param>
    ''' <param name="stTransaction">Optional reference to the Transaction to use.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Create the string for the query.
            Dim strQuery As String = _
            "DELETE FROM [Order]"

            ' Create a List of strings to store the assembled WHERE clause elements.
            Dim lstWhereClauseElements As New List(Of String)

            ' Loop through the passed parameters -- we will add each expression to the lstWhereClauseElements.
            For Each spCurrentParameter As SqlParameter In aspParams

                ' Check to see if the first character is "@". If not, throw an exception.
                If (spCurrentParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spCurrentParameter.ParameterName)
                End If

                ' Add the expression to the lstWhereClauseElements.
                lstWhereClauseElements.Add("[" & spCurrentParameter.ParameterName.Trim("@"c) & "] = " & _
                                                spCurrentParameter.ParameterName)

            Next 'spCurrentParameter

            ' Check to see if there are at least one element in lstWhereClauseElements.
            If lstWhereClauseElements.Count > 0 Then
                ' Yes, assemble the WHERE clause and add it to the strQuery.
                strQuery &= " WHERE " & Join(lstWhereClauseElements.ToArray(), " AND ")

            End If 'lstWhereClauseElements.Count > 0

            ' Now that we have assembled the WHERE clause, we see the final SQL:
            ' strQuery = DELETE FROM ... WHERE [something] = @something AND [something_else] = @something_else ...

            Using cmdToExecute As SqlCommand = _
                New SqlCommand(strQuery, scConnection, stTransaction)

                ' We have a 30-second SQL Command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Add the parameter list to the command object.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Execute the non-query.
                cmdToExecute.ExecuteNonQuery()

            End Using 'cmdToExecute

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.Delete: Error deleting data from table ""Order"": " & _
                ex.Message, ex)

        End Try

    End Sub 'Delete


#End Region


#Region " LookupDataRowFromTable "


    ''' <summary>
    ''' Finds and returns the first datarow in table dtTable, in which the values 
    ''' of the datarow match the values of the passed parameters (aspParams)
    ''' </summary>
    ''' <param name="dtTable">Table to filter.</param>
    ''' <param name="aspParams">Values to filter. Leave empty to select all values. </param>
    ''' <returns>First datarow in the table that matches the passed values.  If no datarow matches, function returns Nothing.</returns>
    ''' <remarks>Value matching uses the "is" (=) operator for strings, booleans, dates, numbers and Guids.</remarks>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbOrder.clsDtOrder, ByVal ParamArray aspParams() As SqlParameter) As clsDbOrder.clsDrOrder

        ' Create a List of strings to store the assembled WHERE clause elements.
        Dim lstWhereClauseElements As New List(Of String)

        Try
            ' Loop through the passed parameters -- we will add each expression to the lstWhereClauseElements.
            For Each spCurrentParameter As SqlParameter In aspParams

                ' Check to see if the first character is "@". If not, throw an exception.
                If (spCurrentParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spCurrentParameter.ParameterName)
                End If

                ' Is the passed value a string?
                If TypeOf spCurrentParameter.Value Is String Then

                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = '
                    ' 2. Append the value passed to the function, changing all " ' " to " '' " to escape the quotes.
                    ' 3. Append ending single-quote.

                    lstWhereClauseElements.Add(spCurrentParameter.ParameterName.Substring(1) & " = '" & _
                        CType(spCurrentParameter.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spCurrentParameter.Value Is Boolean Then
                    ' Note, booleans that are passed as a numeric must be implicitly converted to the 
                    ' appropriate type and cannot be simply checked:
                    ' WHERE [Field] = @Field
                    ' WHERE [Field] = CType(@Field as INT)

                    lstWhereClauseElements.Add(spCurrentParameter.ParameterName.Substring(1) & " = " & _
                        CType(CType(spCurrentParameter.Value, Boolean), String))
                ElseIf TypeOf spCurrentParameter.Value Is System.DateTime Then

                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = '
                    ' 2. Append the value passed to the function, using the InvariantCulture, so the
                    ' proper date value is set.
                    lstWhereClauseElements.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                      spCurrentParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrentParameter.Value))

                ElseIf IsNumeric(spCurrentParameter.Value) Then
                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = "
                    ' 2. Append the value passed to the function, using the InvariantCulture, so the
                    ' proper decimal seperator is set.
                    ' Note: IsNumeric() returns true for Int's, Decimals, Singles, and Doubles, and strings
                    ' that pass Microsoft.VisualBasic.IsNumeric

                    lstWhereClauseElements.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                      spCurrentParameter.ParameterName.Substring(1) & " = {0}", spCurrentParameter.Value))
                ElseIf TypeOf spCurrentParameter.Value Is System.Guid Then
                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = '
                    ' 2. Append the value passed to the function, enclosed in single-quotes.

                    lstWhereClauseElements.Add(spCurrentParameter.ParameterName.Substring(1) & " = " & _
                        "'" & spCurrentParameter.Value.ToString() & "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & _
                                                          spCurrentParameter.Value.GetType.ToString & _
                                                          "' on field [" & _
                                                          spCurrentParameter.ParameterName.Substring(1) & "]")

                End If

            Next 'spCurrentParameter

            Dim rowsFound As clsDbOrder.clsDrOrder() = _
                  CType(dtTable.Select( _
                    String.Join(" AND ", lstWhereClauseElements.ToArray())), clsDrOrder())

            If rowsFound Is Nothing OrElse rowsFound.Length = 0 Then
                Return Nothing 'Return empty row
            Else
                Return rowsFound(0)
            End If


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.LookupDataRowFromTable: Error filtering data in table ""Order"": " _
                & ex.Message, ex)

        End Try

    End Function 'LookupDataRowFromTable


#End Region


#Region " LookupDataTableFromTable "


    ''' <summary>
    ''' Returns a subset of records (in a datatable) that match one or more values
    ''' passed to the function in the paramterer array. (The "WHERE param = val" clause).
    ''' </summary>
    ''' <param name="dtTable">Table to be filtered</param>
    ''' <param name="aspParams">Values to filter.  Leave empty to select all values.</param>
    ''' <returns>Datatable containing all rows that match the parameter values.</returns>
    ''' <remarks>Passing no parameter values (or an empty array) will return a copy of dtTable</remarks>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbOrder.clsDtOrder, ByVal ParamArray aspParams() As SqlParameter) As clsDbOrder.clsDtOrder

        ' Create a List of strings to store the assembled WHERE clause elements.
        Dim lstWhereClauseElements As New List(Of String)
        Dim spCurrentParameter As SqlParameter
        Dim drSearch As clsDbOrder.clsDrOrder()
        Dim drOrder As clsDbOrder.clsDrOrder
        Dim dtFilteredResults As clsDbOrder.clsDtOrder

        Try

            ' Create the filtered results datatable.
            dtFilteredResults = New clsDbOrder.clsDtOrder

            ' Loop through the passed parameters -- we will add each expression to the lstWhereClauseElements.
            For Each spCurrentParameter In aspParams

                ' Check to see if the first character is "@". If not, throw an exception.
                If Not spCurrentParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spCurrentParameter.ParameterName)
                End If

                ' Is the passed value a string?
                If TypeOf spCurrentParameter.Value Is String Then

                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = '
                    ' 2. Append the value passed to the function, changing all " ' " to " '' " to escape the quotes.
                    ' 3. Append ending single-quote.

                    lstWhereClauseElements.Add(spCurrentParameter.ParameterName.Substring(1) & " = '" & _
                        CType(spCurrentParameter.Value, String).Replace("'", "''") & "'")

                ElseIf TypeOf spCurrentParameter.Value Is Boolean Then

                    ' Note, booleans that are passed as a numeric must be implicitly converted to the 
                    ' appropriate type and cannot be simply checked:
                    ' WHERE [Field] = @Field
                    ' WHERE [Field] = CType(@Field as INT)

                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = '
                    ' 2. Append the value passed to the function.
                    ' 3. Append ending single-quote.
                    lstWhereClauseElements.Add(spCurrentParameter.ParameterName.Substring(1) & " = '" & _
                        CType(CType(spCurrentParameter.Value, Boolean), String) & "'")

                ElseIf TypeOf spCurrentParameter.Value Is System.DateTime Then

                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = '
                    ' 2. Append the value passed to the function, using the InvariantCulture, so the
                    ' proper date value is set.
                    lstWhereClauseElements.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                      spCurrentParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrentParameter.Value))

                ElseIf IsNumeric(spCurrentParameter.Value) Then

                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = "
                    ' 2. Append the value passed to the function, using the InvariantCulture, so the
                    ' proper decimal seperator is set.
                    ' Note: IsNumeric() returns true for Int's, Decimals, Singles, and Doubles, and strings
                    ' that pass Microsoft.VisualBasic.IsNumeric
                    lstWhereClauseElements.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                      spCurrentParameter.ParameterName.Substring(1) & " = {0}", spCurrentParameter.Value))
                ElseIf TypeOf spCurrentParameter.Value Is System.Guid Then
                    ' Create the expression. This expression will
                    ' 1. Take the name of the parameter, trimming off the first character (the '@') 
                    '   +" = '
                    ' 2. Append the value passed to the function.
                    ' 3. Append ending single-quote.

                    lstWhereClauseElements.Add(spCurrentParameter.ParameterName.Substring(1) & " = '" & _
                        spCurrentParameter.Value.ToString() & "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & _
                                                          spCurrentParameter.Value.GetType.ToString & _
                                                          "' on field [" & _
                                                          spCurrentParameter.ParameterName.Substring(1) & "]")
                End If

            Next

            ' We have the array of sql clauses -- now get an array of rows that match the filter
            drSearch = CType(dtTable.Select( _
                            String.Join(" AND ", lstWhereClauseElements.ToArray())), clsDrOrder())

            ' Check to see if any rows were found.
            If drSearch IsNot Nothing Then

                ' Loop through the rows found and add them to the resulting datatable.
                For Each drOrder In drSearch
                    dtFilteredResults.ImportRow(CType(drOrder, DataRow))
                Next

            End If 'drSearch IsNot Nothing


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' An error has occured, throw exception.
            Throw New System.ApplicationException( _
                "clsDbOrder.LookupDataTableFromTable: Error filtering data in table ""Order"": " & _
                ex.Message, ex)

        End Try

        Return dtFilteredResults
    End Function 'LookupDataTableFromTable


#End Region


#Region " Create Params "

    Friend Shared Function ParamOrderID(ByVal guidOrderID As System.Guid) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderID"
            .SqlDbType = SqlDbType.UniqueIdentifier
            .Value = guidOrderID
        End With

        Return spParam
    End Function 'ParamOrderID


    Friend Shared Function ParamOrderDate(ByVal dtOrderDate As Nullable(Of DateTime)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderDate"
            .SqlDbType = SqlDbType.DateTime

            If (dtOrderDate.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = dtOrderDate
            End If

        End With

        Return spParam
    End Function 'ParamOrderDate


    Friend Shared Function ParamOrderRequiredDate(ByVal dtOrderRequiredDate As Nullable(Of DateTime)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderRequiredDate"
            .SqlDbType = SqlDbType.DateTime

            If (dtOrderRequiredDate.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = dtOrderRequiredDate
            End If

        End With

        Return spParam
    End Function 'ParamOrderRequiredDate


    Friend Shared Function ParamOrderReceivedDate(ByVal dtOrderReceivedDate As Nullable(Of DateTime)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderReceivedDate"
            .SqlDbType = SqlDbType.DateTime

            If (dtOrderReceivedDate.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = dtOrderReceivedDate
            End If

        End With

        Return spParam
    End Function 'ParamOrderReceivedDate


    Friend Shared Function ParamOperatorCode(ByVal decOperatorCode As Nullable(Of Decimal)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OperatorCode"
            .SqlDbType = SqlDbType.Decimal

            If (decOperatorCode.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = decOperatorCode
            End If

        End With

        Return spParam
    End Function 'ParamOperatorCode


    Friend Shared Function ParamOrderIsCompleted(ByVal blnOrderIsCompleted As Nullable(Of Boolean)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderIsCompleted"
            .SqlDbType = SqlDbType.Bit

            If (blnOrderIsCompleted.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = blnOrderIsCompleted
            End If

        End With

        Return spParam
    End Function 'ParamOrderIsCompleted


    Friend Shared Function ParamOrderNote(ByVal strOrderNote As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderNote"
            .SqlDbType = SqlDbType.NVarChar

            If (strOrderNote Is Nothing) Then
                .Value = System.DBNull.Value
            Else
                .Value = strOrderNote

            End If

        End With

        Return spParam
    End Function 'ParamOrderNote


    Friend Shared Function LikeParamOrderNote(ByVal strOrderNote As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderNote"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strOrderNote) & "%"

        End With

        Return spParam
    End Function 'LikeParamOrderNote


    Friend Shared Function ParamOrderIsExported(ByVal blnOrderIsExported As Nullable(Of Boolean)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderIsExported"
            .SqlDbType = SqlDbType.Bit

            If (blnOrderIsExported.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = blnOrderIsExported
            End If

        End With

        Return spParam
    End Function 'ParamOrderIsExported


    Friend Shared Function ParamOrderIsLocked(ByVal blnOrderIsLocked As Nullable(Of Boolean)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderIsLocked"
            .SqlDbType = SqlDbType.Bit

            If (blnOrderIsLocked.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = blnOrderIsLocked
            End If

        End With

        Return spParam
    End Function 'ParamOrderIsLocked


    Friend Shared Function ParamOrderLockDatetime(ByVal dtOrderLockDatetime As Nullable(Of DateTime)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderLockDatetime"
            .SqlDbType = SqlDbType.DateTime

            If (dtOrderLockDatetime.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = dtOrderLockDatetime
            End If

        End With

        Return spParam
    End Function 'ParamOrderLockDatetime


    Friend Shared Function ParamOrderIsInactive(ByVal blnOrderIsInactive As Nullable(Of Boolean)) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderIsInactive"
            .SqlDbType = SqlDbType.Bit

            If (blnOrderIsInactive.HasValue = False) Then
                .Value = System.DBNull.Value
            Else
                .Value = blnOrderIsInactive
            End If

        End With

        Return spParam
    End Function 'ParamOrderIsInactive


    Friend Shared Function ParamSupplierCode(ByVal strSupplierCode As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@SupplierCode"
            .SqlDbType = SqlDbType.NVarChar

            If (strSupplierCode Is Nothing) Then
                .Value = System.DBNull.Value
            Else
                .Value = strSupplierCode

            End If

        End With

        Return spParam
    End Function 'ParamSupplierCode


    Friend Shared Function LikeParamSupplierCode(ByVal strSupplierCode As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@SupplierCode"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strSupplierCode) & "%"

        End With

        Return spParam
    End Function 'LikeParamSupplierCode


    Friend Shared Function ParamOrderNumber(ByVal strOrderNumber As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderNumber"
            .SqlDbType = SqlDbType.NVarChar

            If (strOrderNumber Is Nothing) Then
                .Value = System.DBNull.Value
            Else
                .Value = strOrderNumber

            End If

        End With

        Return spParam
    End Function 'ParamOrderNumber


    Friend Shared Function LikeParamOrderNumber(ByVal strOrderNumber As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderNumber"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strOrderNumber) & "%"

        End With

        Return spParam
    End Function 'LikeParamOrderNumber


    Friend Shared Function ParamOrderInvoiceNumber(ByVal strOrderInvoiceNumber As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderInvoiceNumber"
            .SqlDbType = SqlDbType.NVarChar

            If (strOrderInvoiceNumber Is Nothing) Then
                .Value = System.DBNull.Value
            Else
                .Value = strOrderInvoiceNumber

            End If

        End With

        Return spParam
    End Function 'ParamOrderInvoiceNumber


    Friend Shared Function LikeParamOrderInvoiceNumber(ByVal strOrderInvoiceNumber As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderInvoiceNumber"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strOrderInvoiceNumber) & "%"

        End With

        Return spParam
    End Function 'LikeParamOrderInvoiceNumber


    Friend Shared Function ParamOrderBillTo(ByVal strOrderBillTo As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderBillTo"
            .SqlDbType = SqlDbType.NVarChar

            If (strOrderBillTo Is Nothing) Then
                .Value = System.DBNull.Value
            Else
                .Value = strOrderBillTo

            End If

        End With

        Return spParam
    End Function 'ParamOrderBillTo


    Friend Shared Function LikeParamOrderBillTo(ByVal strOrderBillTo As String) As SqlParameter

        Dim spParam As New SqlParameter
        With spParam
            .ParameterName = "@OrderBillTo"
            .SqlDbType = SqlDbType.NVarChar
            .Value = "%" & EscapeLikeWildcards(strOrderBillTo) & "%"

        End With

        Return spParam
    End Function 'LikeParamOrderBillTo


#End Region


End Class
