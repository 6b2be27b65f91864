Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSales

#Region " Public Methods "

    ''' <summary>
    ''' Select records from the database, optionally using a filter, and
    ''' load them into a <see cref="clsDtSales"/> DataTable object.  If using a filter,
    ''' the values to be filtered must be provided as fully typed SqlParameter arguments;
    ''' they will be handled as literal values, not expressions or database object names.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to be filled with retrieved records.</param>
    ''' <param name="aspParams">Optional SqlClient.SqlParameter values used as filters, must be
    ''' complete with name, an explicit SqlDbType and value.</param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' Loads matching rows into the "Sales" table of dsDataSet, creating it if absent and
        ' adding to rows already there. Fill opens a closed connection and closes it again
        ' afterwards, and leaves an open one open. If the connection has a pending transaction,
        ' stTransaction must be that transaction.
        Try
            ' Start with basic SQL SELECT statement
            Dim strSQL As String = _
             "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                    "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                    "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                    "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                    "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], " & _
                    "[fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], " & _
                    "[fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            ' Append the WHERE clause if parameter values were provided
            Dim lstrParamCriteria As New Generic.List(Of String)
            For Each ParamItem As SqlParameter In aspParams
                ' The name must start with '@' because the same text serves as the SQL
                ' placeholder; the column name is taken from what follows it.
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                ' The parameter name doubles as the column name. '@fldSaleID' becomes "[fldSaleID]
                ' = @fldSaleID", and Trim removes every leading and trailing '@'. A DBNull value
                ' never matches under SQL equality, so the Param helpers' null values select no
                ' rows here.
                lstrParamCriteria.Add( _
                 "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 ParamItem.ParameterName)
            Next ' ParamItem
            ' Criteria are joined with AND, so a row must match every filter. With no parameters
            ' no WHERE clause is added and every row of Sales is loaded.
            If lstrParamCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamCriteria.ToArray, " AND ")
            End If

            ' Create SQL command object
            Using scmdTemp As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds for the query to run before SqlClient gives up with a timeout
                ' error.
                scmdTemp.CommandTimeout = 30

                ' An SqlParameter can belong to only one parameter collection, so the objects
                ' passed in become tied to this command. Build fresh ones for each call, for
                ' example through the Param helpers.
                scmdTemp.Parameters.AddRange(aspParams)
                ' Create data adapter object with SQL command object
                Using dmdAdapter As SqlDataAdapter = New SqlDataAdapter(scmdTemp)
                    ' Fill data set
                    dmdAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is passed on unchanged so it is not wrapped like other errors.
            Throw
        Catch ex As Exception
            ' The original error is kept as InnerException, and its message is appended to this
            ' one.
            Throw New ApplicationException( _
             "clsDbSales.Fill: " & _
             "Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Select records from the database, optionally using a filter and/or sorting, and
    ''' load them into a <see cref="clsDtSales"/> DataTable object.  If using a filter,
    ''' the values to be filtered must be provided as fully typed SqlParameter arguments;
    ''' they will be handled as literal values, not expressions or database object names.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to be filled with retrieved records.</param>
    ''' <param name="strOrderBy">Literal value to be appended after an "ORDER BY" clause.</param>
    ''' <param name="aspParams">Optional SqlClient.SqlParameter values used as filters, must be
    ''' complete with name, an explicit SqlDbType and value.</param>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' Same filtering as Fill, plus sorting. strOrderBy is placed into the SQL text as given
        ' and is never sent as a parameter, so it must be a valid sort list such as
        ' "[fldSaleDateTime] DESC".
        Try
            ' Start with basic SQL SELECT statement
            Dim strSQL As String = _
             "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                    "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                    "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                    "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                    "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], " & _
                    "[fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], " & _
                    "[fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            ' Append the WHERE clause if parameter values were provided
            Dim lstrParamCriteria As New Generic.List(Of String)
            For Each ParamItem As SqlParameter In aspParams
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                lstrParamCriteria.Add( _
                 "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 ParamItem.ParameterName)
            Next ' ParamItem
            If lstrParamCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamCriteria.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SQL command object
            Using scmdTemp As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 30

                scmdTemp.Parameters.AddRange(aspParams)
                ' Create data adapter object with SQL command object
                Using dmdAdapter As SqlDataAdapter = New SqlDataAdapter(scmdTemp)
                    ' Fill data set
                    dmdAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.Fill: " & _
             "Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Select records from the database, optionally using a filter, and
    ''' load them into a <see cref="clsDtSales"/> DataTable object.  If using a filter,
    ''' the values to be filtered must be provided as fully typed SqlParameter arguments;
    ''' string-typed values will be handled as Like expressions that may use standard SQL
    ''' wildcards.  Other types of values will be handled as literal values, not 
    ''' expressions or database object names.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to be filled with retrieved records.</param>
    ''' <param name="aspParams">Optional SqlClient.SqlParameter values used as filters, must be
    ''' complete with name, an explicit SqlDbType and value.</param>
    Friend Shared Sub FillLike( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' String values are matched with LIKE, so % and _ inside them act as wildcards. 'INV%'
        ' finds every invoice number starting with INV; a literal % must be written as [%].
        Try
            ' Start with basic SQL SELECT statement
            Dim strSQL As String = _
             "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                    "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                    "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                    "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                    "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], " & _
                    "[fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], " & _
                    "[fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            ' Append the WHERE clause if parameter values were provided
            Dim lstrParamCriteria As New Generic.List(Of String)
            For Each ParamItem As SqlParameter In aspParams
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. A string value uses LIKE
                ' whatever its SqlDbType is, and DBNull falls through to '='.
                If TypeOf ParamItem.Value Is String Then
                    lstrParamCriteria.Add( _
                     "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     ParamItem.ParameterName)
                Else
                    lstrParamCriteria.Add( _
                     "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     ParamItem.ParameterName)
                End If
            Next ' ParamItem
            If lstrParamCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamCriteria.ToArray, " AND ")
            End If

            ' Create SQL command object
            Using scmdTemp As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 30

                scmdTemp.Parameters.AddRange(aspParams)
                ' Create data adapter object with SQL command object
                Using dmdAdapter As SqlDataAdapter = New SqlDataAdapter(scmdTemp)
                    ' Fill data set
                    dmdAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.Fill: " & _
             "Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Select records from the database, optionally using a filter and/or sorting, and
    ''' load them into a <see cref="clsDtSales"/> DataTable object.  If using a filter,
    ''' the values to be filtered must be provided as fully typed SqlParameter arguments;
    ''' string-typed values will be handled as Like expressions that may use standard SQL
    ''' wildcards.  Other types of values will be handled as literal values, not 
    ''' expressions or database object names.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to be filled with retrieved records.</param>
    ''' <param name="strOrderBy">Literal value to be appended after an "ORDER BY" clause.</param>
    ''' <param name="aspParams">Optional SqlClient.SqlParameter values used as filters, must be
    ''' complete with name, an explicit SqlDbType and value.</param>
    Friend Shared Sub FillLikeSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)

        ' Combines FillLike's LIKE handling for string values with FillSort's ORDER BY. strOrderBy
        ' goes into the SQL text as given.
        Try
            ' Start with basic SQL SELECT statement
            Dim strSQL As String = _
             "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                    "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                    "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                    "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                    "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], " & _
                    "[fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], " & _
                    "[fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            ' Append the WHERE clause if parameter values were provided
            Dim lstrParamCriteria As New Generic.List(Of String)
            For Each ParamItem As SqlParameter In aspParams
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                If TypeOf ParamItem.Value Is String Then
                    lstrParamCriteria.Add( _
                     "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                     ParamItem.ParameterName)
                Else
                    lstrParamCriteria.Add( _
                     "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     ParamItem.ParameterName)
                End If
            Next ' ParamItem
            If lstrParamCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamCriteria.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create SQL command object
            Using scmdTemp As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 30

                scmdTemp.Parameters.AddRange(aspParams)
                ' Create data adapter object with SQL command object
                Using dmdAdapter As SqlDataAdapter = New SqlDataAdapter(scmdTemp)
                    ' Fill data set
                    dmdAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.Fill: " & _
             "Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Select a single record from the database using the Primary Key value and
    ''' load it into a <see cref="clsDtSales"/> DataTable object.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to be filled with the retrieved record.</param>
    ''' <param name="lngfldSaleID">Primary Key value of the row to retrieve.</param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal lngfldSaleID As Int64)

        ' When fldSaleID is the primary key this loads at most one row. An unknown ID adds nothing
        ' and raises no error.
        Try
            ' Create the SQL statement
            Dim strSQL As String = _
             "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                    "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                    "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                    "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                    "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], " & _
                    "[fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], " & _
                    "[fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] " & _
                    "WHERE [fldSaleID] = @fldSaleID"

            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30

                ' AddWithValue infers BigInt from the Int64 argument, the same type that
                ' ParamfldSaleID sets explicitly.
                cmdTemp.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                ' Create data adapter object with SQL command object
                Using dmdAdapter As SqlDataAdapter = New SqlDataAdapter(cmdTemp)
                    ' Fill data set
                    dmdAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.Fill: " & _
             "Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a single row from the database using the Primary Key value.
    ''' </summary>
    ''' <param name="lngfldSaleID">Primary Key value of the row to delete.</param>
    Friend Shared Sub Delete( _
      ByVal lngfldSaleID As Int64)

        ' Opens its own connection from modGlobals.Connection.PcsConnectionString, so the delete
        ' commits by itself and is not part of any caller's transaction.
        Dim strSQL As String
        Try
            ' Create the SQL statement
            strSQL = "DELETE FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using cnTemp As SqlClient.SqlConnection = New SqlClient.SqlConnection( _
                  modGlobals.Connection.PcsConnectionString)
                cnTemp.Open()

                Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnTemp)
                    cmdTemp.CommandTimeout = 30

                    cmdTemp.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    ' The affected row count is not checked, so deleting an ID that does not exist
                    ' is not an error.
                    cmdTemp.ExecuteNonQuery()
                End Using

                cnTemp.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbSales.Delete: " & _
              "Error deleting data from table ""Sales"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from the database based on the parameters provided.  The filter
    ''' values to be applied using equality comparisons must be provided as fully typed 
    ''' SqlParameter arguments.
    ''' </summary>
    ''' <param name="aspParams">Filter values, each named after its column.</param>
    ''' <remarks>Params should be objects of type SqlClient.SqlParameter</remarks>
    Friend Shared Sub Delete( _
      ByVal ParamArray aspParams() As SqlParameter)

        ' With no parameters the statement has no WHERE clause and removes every row of Sales.
        ' This overload runs on its own connection, outside any caller's transaction.
        Try
            ' Start with basic SQL DELETE statement
            Dim strSQL As String = _
             "DELETE FROM [Sales]"

            ' Append the WHERE clause if parameter values were provided
            Dim lstrParamCriteria As New Generic.List(Of String)
            Using scConnection As New SqlClient.SqlConnection( _
                  modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                For Each ParamItem As SqlParameter In aspParams
                    If Not ParamItem.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException( _
                         "Parameter name missing leading '@'. " & _
                         "Parameter: " & ParamItem.ParameterName)
                    End If
                    lstrParamCriteria.Add( _
                     "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                     ParamItem.ParameterName)
                Next ' ParamItem
                If lstrParamCriteria.Count > 0 Then
                    strSQL &= " WHERE " & Join(lstrParamCriteria.ToArray, " AND ")
                End If

                ' Create SQL command object
                Using scmdTemp As SqlCommand = _
                 New SqlCommand(strSQL, scConnection)
                    scmdTemp.CommandTimeout = 30

                    scmdTemp.Parameters.AddRange(aspParams)
                    ' Execute the command
                    scmdTemp.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.Delete: " & _
             "Error deleting data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a single row from the database using the Primary Key value.
    ''' </summary>
    ''' <param name="lngfldSaleID">Primary Key value of the row to delete.</param>
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal lngfldSaleID As Int64)

        ' Uses the caller's connection, which must already be open. If that connection has a
        ' pending transaction, use the overload that takes stTransaction, because SqlClient
        ' refuses a command without it.
        Dim strSQL As String
        Try
            ' Create the SQL statement
            strSQL = "DELETE FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30

                cmdTemp.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbSales.Delete: " & _
              "Error deleting data from table ""Sales"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from the database based on the parameters provided.  The filter
    ''' values to be applied using equality comparisons must be provided as fully typed 
    ''' SqlParameter arguments.
    ''' </summary>
    ''' <param name="aspParams">Filter values, each named after its column.</param>
    ''' <remarks>Params should be objects of type SqlClient.SqlParameter</remarks>
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' With no parameters every row of Sales is deleted. The connection must be open and must
        ' have no pending transaction, since none is passed to the command.
        Try
            ' Start with basic SQL DELETE statement
            Dim strSQL As String = _
             "DELETE FROM [Sales]"

            ' Append the WHERE clause if parameter values were provided
            Dim lstrParamCriteria As New Generic.List(Of String)
            For Each ParamItem As SqlParameter In aspParams
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                lstrParamCriteria.Add( _
                 "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 ParamItem.ParameterName)
            Next ' ParamItem
            If lstrParamCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamCriteria.ToArray, " AND ")
            End If

            ' Create SQL command object
            Using scmdTemp As SqlCommand = _
             New SqlCommand(strSQL, scConnection)
                scmdTemp.CommandTimeout = 30

                scmdTemp.Parameters.AddRange(aspParams)
                ' Execute the command
                scmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.Delete: " & _
             "Error deleting data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a single row from the database using the Primary Key value.
    ''' </summary>
    ''' <param name="lngfldSaleID">Primary Key value of the row to delete.</param>
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal lngfldSaleID As Int64)

        ' Runs inside stTransaction, so the delete is undone if the caller rolls back.
        Dim strSQL As String
        Try
            ' Create the SQL statement
            strSQL = "DELETE FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using cmdTemp As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30

                cmdTemp.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbSales.Delete: " & _
              "Error deleting data from table ""Sales"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from the database based on the parameters provided.  The filter
    ''' values to be applied using equality comparisons must be provided as fully typed 
    ''' SqlParameter arguments.
    ''' </summary>
    ''' <param name="aspParams">Filter values, each named after its column.</param>
    ''' <remarks>Params should be objects of type SqlClient.SqlParameter</remarks>
    Friend Shared Sub Delete( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter)

        ' With no parameters every row of Sales is deleted within stTransaction. Criteria are
        ' equality only and joined with AND.
        Try
            ' Start with basic SQL DELETE statement
            Dim strSQL As String = _
             "DELETE FROM [Sales]"

            ' Append the WHERE clause if parameter values were provided
            Dim lstrParamCriteria As New Generic.List(Of String)
            For Each ParamItem As SqlParameter In aspParams
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                lstrParamCriteria.Add( _
                 "[" & ParamItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                 ParamItem.ParameterName)
            Next ' ParamItem
            If lstrParamCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrParamCriteria.ToArray, " AND ")
            End If

            ' Create SQL command object
            Using scmdTemp As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                scmdTemp.CommandTimeout = 30

                scmdTemp.Parameters.AddRange(aspParams)
                ' Execute the command
                scmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.Delete: " & _
             "Error deleting data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Filter the specified table for a single row based on the parameters provided.  
    ''' The filter values to be applied using equality comparisons must be provided as 
    ''' fully typed SqlParameter arguments.
    ''' </summary>
    ''' <param name="dtTable">Table whose rows are searched.</param>
    ''' <returns>clsDbSales.clsDrSales or Nothing</returns>
    ''' <remarks>Params should be objects of type SqlClient.SqlParameter</remarks>
    Friend Shared Function LookupDataRowFromTable( _
      ByVal dtTable As clsDbSales.clsDtSales, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDbSales.clsDrSales

        ' With no parameters the expression is empty, and Select then returns every row, so the
        ' first row of the table comes back.
        Dim lstrParamCriteria As New Generic.List(Of String)
        Try
            ' Append the little WHERE clause
            For Each ParamItem As SqlParameter In aspParams
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                ' This builds a DataTable.Select expression, not SQL, so each value is written
                ' into the text as a constant. Substring(1) drops only the leading '@', and the
                ' rest must match a column of dtTable. A string such as O'Brien becomes
                ' 'O''Brien'.
                If TypeOf ParamItem.Value Is String Then
                    ' Note:  Filtering for string values as an equality expression,
                    '        but with any embedded single-quote replaced by two single
                    '        quotes to properly delimit the constant.
                    lstrParamCriteria.Add( _
                     ParamItem.ParameterName.Substring(1) & " = '" & _
                     CType(ParamItem.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf ParamItem.Value Is Boolean Then
                    ' Concatenation renders the Boolean as True or False, which the expression
                    ' parser accepts as Boolean constants.
                    lstrParamCriteria.Add( _
                     ParamItem.ParameterName.Substring(1) & " = " & _
                      CBool(ParamItem.Value))
                ElseIf TypeOf ParamItem.Value Is DateTime Then
                    ' DataTable expressions need DateTime constants between # signs. Formatting
                    ' with the invariant culture gives month/day/year order with a colon-separated
                    ' time, whatever the machine's regional settings are.
                    lstrParamCriteria.Add( _
                     String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                     ParamItem.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", ParamItem.Value))
                ElseIf IsNumeric(ParamItem.Value) Then
                    ' Invariant formatting keeps '.' as the decimal separator, so 12.5 is written
                    ' as 12.5 and not 12,5 on machines that use a comma.
                    lstrParamCriteria.Add( _
                     String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                     ParamItem.ParameterName.Substring(1) & " = {0}", ParamItem.Value))
                ElseIf TypeOf ParamItem.Value Is System.Guid Then
                    lstrParamCriteria.Add( _
                     ParamItem.ParameterName.Substring(1) & " = '" & _
                      ParamItem.Value.ToString & "'")
                Else
                    ' Any other value type ends here, including DBNull, so these lookups cannot
                    ' select rows where a column is null.
                    Throw New ApplicationException( _
                     "Cannot select by data type '" & ParamItem.Value.GetType.ToString & _
                     "' on field [" & ParamItem.ParameterName.Substring(1) & "]")
                End If
            Next ' ParamItem

            ' Filter the table to find the specific value
            Dim adrLookupRows() As clsDbSales.clsDrSales = _
             CType(dtTable.Select( _
             String.Join(" AND ", lstrParamCriteria.ToArray)), _
             clsDbSales.clsDrSales())

            ' Return the first row returned, or Nothing if no rows matched
            If (adrLookupRows Is Nothing) OrElse (adrLookupRows.Length = 0) Then
                Return Nothing
            End If
            ' Only the first match is returned, in the order Select produces, even when several
            ' rows satisfy the filter.
            Return adrLookupRows(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.LookupDataRowFromTable: " & _
             "Error filtering data in table ""Sales"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filter the specified table for the row or rows based on the parameters provided.  
    ''' The filter values to be applied using equality comparisons must be provided as 
    ''' fully typed SqlParameter arguments.
    ''' </summary>
    ''' <param name="dtTable">Table whose rows are searched.</param>
    ''' <returns>clsDbSales.clsDtSales</returns>
    ''' <remarks>Params should be objects of type SqlClient.SqlParameter</remarks>
    Friend Shared Function LookupDataTableFromTable( _
      ByVal dtTable As clsDbSales.clsDtSales, _
      ByVal ParamArray aspParams() As SqlParameter) _
      As clsDbSales.clsDtSales

        Dim lstrParamCriteria As New Generic.List(Of String)
        Dim lrowThis As clsDbSales.clsDrSales

        Try
            ' The result is always a new table, never Nothing. With no parameters it holds a copy
            ' of every row, and with no match it is empty.
            Dim dtReturn As clsDbSales.clsDtSales = _
             New clsDbSales.clsDtSales

            For Each ParamItem As SqlParameter In aspParams
                If Not ParamItem.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " & _
                     "Parameter: " & ParamItem.ParameterName)
                End If
                If TypeOf ParamItem.Value Is String Then
                    lstrParamCriteria.Add( _
                     ParamItem.ParameterName.Substring(1) & " = '" & CType(ParamItem.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf ParamItem.Value Is Boolean Then
                    lstrParamCriteria.Add( _
                     ParamItem.ParameterName.Substring(1) & " = " & CBool(ParamItem.Value))
                ElseIf TypeOf ParamItem.Value Is DateTime Then
                    lstrParamCriteria.Add( _
                     String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                     ParamItem.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", ParamItem.Value))
                ElseIf IsNumeric(ParamItem.Value) Then
                    lstrParamCriteria.Add( _
                     String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                     ParamItem.ParameterName.Substring(1) & " = {0}", ParamItem.Value))
                ElseIf TypeOf ParamItem.Value Is Guid Then
                    lstrParamCriteria.Add( _
                     ParamItem.ParameterName.Substring(1) & " = '" & ParamItem.Value.ToString & "'")
                Else
                    Throw New ApplicationException( _
                     "Cannot select by data type '" & ParamItem.Value.GetType.ToString & _
                     "' on field [" & ParamItem.ParameterName.Substring(1) & "]")
                End If
            Next ' ParamItem

            Dim adrLookupRows() As clsDbSales.clsDrSales = _
             CType(dtTable.Select(String.Join(" AND ", lstrParamCriteria.ToArray)), clsDbSales.clsDrSales())
            If Not (adrLookupRows Is Nothing) Then
                For Each lrowThis In adrLookupRows
                    ' ImportRow copies the row with its values and row state into the new table,
                    ' so edits to the returned rows do not reach dtTable.
                    dtReturn.ImportRow(lrowThis)
                Next ' lrowThis
            End If

            Return dtReturn
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbSales.LookupDataTableFromTable: " & _
             "Error filtering data in table ""Sales"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Each helper sets the SqlDbType explicitly, so the server type does not depend on the .NET
    ''' type of the value. Each names the parameter after its column, which Fill and Delete rely on
    ''' to build the criterion. A new object is returned per call.
    ''' </summary>
    Friend Shared Function ParamfldSaleID( _
      ByVal lngfldSaleID As Int64) _
      As SqlParameter
        Return New SqlParameter With { _
         .ParameterName = "@fldSaleID", _
         .SqlDbType = SqlDbType.BigInt, _
         .Value = lngfldSaleID _
        }
    End Function

    Friend Shared Function ParamfldSaleDateTime( _
      ByVal dtfldSaleDateTime As DateTime) _
      As SqlParameter
        ' SQL datetime covers a narrower range than .NET DateTime and rounds to about three
        ' milliseconds. An equality filter whose value carries finer ticks can miss the stored
        ' row, and DateTime.MinValue is rejected when the command runs.
        Return New SqlParameter With { _
         .ParameterName = "@fldSaleDateTime", _
         .SqlDbType = SqlDbType.DateTime, _
         .Value = dtfldSaleDateTime _
        }
    End Function

    Friend Shared Function ParamfldOperatorCode( _
      ByVal shtfldOperatorCode As Short?) _
      As SqlParameter
        Dim spReturn As New SqlParameter
        With spReturn
            .ParameterName = "@fldOperatorCode"
            .SqlDbType = SqlDbType.SmallInt
            ' SqlClient treats a Value of Nothing as a parameter that was not supplied, so a
            ' missing value must be sent as DBNull.Value.
            If Not shtfldOperatorCode.HasValue Then
                .Value = DBNull.Value
            Else
                .Value = shtfldOperatorCode
            End If
        End With
        Return spReturn
    End Function

    Friend Shared Function ParamfldCustomerID( _
      ByVal lngfldCustomerID As Int64) _
      As SqlParameter
        Return New SqlParameter With { _
         .ParameterName = "@fldCustomerID", _
         .SqlDbType = SqlDbType.BigInt, _
         .Value = lngfldCustomerID _
        }
    End Function

    Friend Shared Function ParamfldSaleMoneyReceived( _
      ByVal decfldSaleMoneyReceived As Decimal) _
      As SqlParameter
        ' Money keeps four decimal places, so any further digits of the Decimal are not stored.
        Return New SqlParameter With { _
         .ParameterName = "@fldSaleMoneyReceived", _
         .SqlDbType = SqlDbType.Money, _
         .Value = decfldSaleMoneyReceived _
        }
    End Function

    Friend Shared Function ParamfldDiscountResonID( _
      ByVal lngfldDiscountResonID As Int64?) _
      As SqlParameter
        Dim spReturn As New SqlParameter
        With spReturn
            .ParameterName = "@fldDiscountResonID"
            .SqlDbType = SqlDbType.BigInt
            If Not lngfldDiscountResonID.HasValue Then
                .Value = DBNull.Value
            Else
                .Value = lngfldDiscountResonID
            End If
        End With
        Return spReturn
    End Function

    Friend Shared Function ParamfldDiscountTypeID( _
      ByVal lngfldDiscountTypeID As Int64?) _
      As SqlParameter
        Dim spReturn As New SqlParameter
        With spReturn
            .ParameterName = "@fldDiscountTypeID"
            .SqlDbType = SqlDbType.BigInt
            If Not lngfldDiscountTypeID.HasValue Then
                .Value = DBNull.Value
            Else
                .Value = lngfldDiscountTypeID
            End If
        End With
        Return spReturn
    End Function

    Friend Shared Function ParamfldSaleDiscount( _
      ByVal decfldSaleDiscount As Decimal?) _
      As SqlParameter
        Dim spReturn As New SqlParameter
        With spReturn
            .ParameterName = "@fldSaleDiscount"
            .SqlDbType = SqlDbType.Money
            If Not decfldSaleDiscount.HasValue Then
                .Value = DBNull.Value
            Else
                .Value = decfldSaleDiscount
            End If
        End With
        Return spReturn
    End Function

    Friend Shared Function ParamfldSaleInvoiceNumber( _
      ByVal strfldSaleInvoiceNumber As String) _
      As SqlParameter
        Dim spReturn As New SqlParameter
        With spReturn
            .ParameterName = "@fldSaleInvoiceNumber"
            .SqlDbType = SqlDbType.VarChar
            ' Only Nothing becomes DBNull; an empty string is sent as an empty string. VarChar is
            ' not Unicode, so characters outside the column's code page do not survive.
            If strfldSaleInvoiceNumber Is Nothing Then
                .Value = DBNull.Value
            Else
                .Value = strfldSaleInvoiceNumber
            End If
        End With
        Return spReturn
    End Function

#End Region

End Class
