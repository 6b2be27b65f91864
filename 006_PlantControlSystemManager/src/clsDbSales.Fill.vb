Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSales

#Region "Fill - Using strings."

    ''' <summary>
    ''' Fill the requested dataset with the records from the table matching
    ''' the parameters passed in, using the LIKE operator for matching string criteria.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="aspParams"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        ' Each parameter adds one condition, and all of them are joined with AND. With no
        ' parameters there is no WHERE clause and every row of Sales is loaded. Any failure
        ' inside, including the name check below, reaches the caller as an ApplicationException
        ' wrapping the original.
        Try

            Dim strSelect As String
            Dim spFilter As SqlParameter
            Dim lstConditions As New List(Of String)

            'Select command text for use in Select command
            strSelect = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldCustomerID], " & _
                        "[fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountTypeID], " & _
                        "[fldSaleDiscount], " & _
                        "[fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], " & _
                        "[fldSaleComputerName], " & _
                        "[fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], " & _
                        "[fldSaledHold], " & _
                        "[fldSalePostcode], " & _
                        "[fldSaleComplete], " & _
                        "[fldSaleInTender], " & _
                        "[fldSaleTaxTotal], " & _
                        "[fldSaleExported], " & _
                        "[SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Add the conditions to the SELECT statement.
            For Each spFilter In aspParams
                ' The parameter name doubles as the SQL placeholder, so it must carry the leading
                ' '@' that SQL Server expects. The column name is then taken from that same name.
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
                End If
                ' The operator depends on the runtime type of Value. A String gives LIKE, so the
                ' caller's % and _ act as wildcards, and a string without wildcards behaves like
                ' an equality test. Any other type, including DBNull, gives =, and "= @x" with a
                ' DBNull value matches no rows under the default ANSI_NULLS setting.
                If TypeOf spFilter.Value Is String Then
                    ' Trim removes every '@' at either end of the name. For example,
                    ' "@fldSalePostcode" with the value "AB%" becomes "[fldSalePostcode] LIKE
                    ' @fldSalePostcode". The trimmed name must therefore equal a column of Sales,
                    ' or the query fails when it runs.
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spFilter.ParameterName)
                Else
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] = " & spFilter.ParameterName)
                End If
            Next
            ' Join puts " AND " only between conditions, so two parameters give "WHERE [a] LIKE @a
            ' AND [b] = @b" and one parameter gives no AND at all.
            If lstConditions.Count > 0 Then strSelect &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            'Create the connection using the sales connection string.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the connection
                scConnection.Open()

                'Create the Command
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    ' The timeout is in seconds. When it expires, SqlClient raises a SqlException,
                    ' which the handler below wraps.
                    scCommand.CommandTimeout = 30

                    'Add the parameters to the command object
                    scCommand.Parameters.AddRange(aspParams)

                    'Fill the table
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Rows are added to the table named "Sales" in the dataset, which is
                        ' created on first use. If that table has no primary key, a second call
                        ' appends duplicate rows rather than refreshing them, so callers that
                        ' reload must clear it first.
                        sdaAdapter.Fill(dsDataSet, "Sales")
                    End Using
                End Using
                ' This line runs only when Fill succeeds. On an exception the Using block still
                ' disposes, and so closes, the connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that it is not reported as a data error by the
            ' general handler below.
            Throw
        Catch ex As Exception
            ' Every overload uses the same "clsDbSales.Fill" text, so only the inner exception's
            ' stack trace shows which overload failed.
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the requested dataset with the records from the table matching
    ''' the parameters passed in, ordered as specified, using the LIKE operator
    ''' for matching string criteria.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        ' This uses the same filtering as FillLike, followed by an ORDER BY built from strOrderBy.
        Try

            Dim strSelect As String
            Dim spFilter As SqlParameter
            Dim lstConditions As New List(Of String)

            'Select command text for use in Select command
            strSelect = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldCustomerID], " & _
                        "[fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountTypeID], " & _
                        "[fldSaleDiscount], " & _
                        "[fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], " & _
                        "[fldSaleComputerName], " & _
                        "[fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], " & _
                        "[fldSaledHold], " & _
                        "[fldSalePostcode], " & _
                        "[fldSaleComplete], " & _
                        "[fldSaleInTender], " & _
                        "[fldSaleTaxTotal], " & _
                        "[fldSaleExported], " & _
                        "[SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Add the conditions to the SELECT statement.
            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
                End If
                If TypeOf spFilter.Value Is String Then
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spFilter.ParameterName)
                Else
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] = " & spFilter.ParameterName)
                End If
            Next
            ' ORDER BY must come after the WHERE clause, so it is appended last. strOrderBy is
            ' inserted as raw text and must be a valid sort list such as "[fldSaleDateTime] DESC".
            If lstConditions.Count > 0 Then strSelect &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            'Manage the ORDER BY clause
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the connection using the sales connection string.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the connection
                scConnection.Open()

                'Create the Command
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the parameters to the command object
                    scCommand.Parameters.AddRange(aspParams)

                    'Fill the table
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "Sales")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Fill - Using strings with SqlConnection"

    ''' <summary>
    ''' Fill the requested dataset with all records from the table
    ''' using the primary key.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <remarks></remarks>

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal lngfldSaleID As Int64)
        ' This loads only rows whose fldSaleID equals the given ID. An ID with no matching row
        ' adds nothing to the table and raises no error.
        Try
            ' The ID travels as a parameter whose type is inferred from Int64 (SqlDbType.BigInt);
            ' it is never written into the command text.
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID"

            'Create the connection using the sales connection string.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the connection
                scConnection.Open()

                'Create the Command
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the parameters to the command object
                    scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                    'Fill the table
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "Sales")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Fill the requested dataset with all records from the table,
    ''' ordered as specified, using the primary key.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="strOrderBy"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal lngfldSaleID As Int64)
        ' strOrderBy is appended after the WHERE clause with no check, under the same rules as the
        ' sort string in FillLikeSort.
        Try
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            'Create the connection using the sales connection string.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                'Open the connection
                scConnection.Open()

                'Create the Command
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30

                    'Add the parameters to the command object
                    scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                    'Fill the table
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "Sales")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub


#End Region


#Region "Fill - Using SqlConnection"

    ''' <summary>
    ''' Fill the requested dataset with all records from the table using the
    ''' open SQL connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="scConnection"></param>
    ''' <remarks></remarks>

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)
        ' The caller owns scConnection; this method neither opens nor disposes it.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and it
        ' leaves an open connection open. If the connection has a pending local transaction, the
        ' overload taking a SqlTransaction must be used, because SqlClient rejects a command that
        ' is not enlisted in it.
        Try
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the requested dataset with all records from the table,
    ''' ordered as specified, using the open SQL connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection)
        ' This loads the whole Sales table in the order given, and nothing limits the number of
        ' rows.
        Try
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Fill - Using SqlConnection with parameters in a string array."

    ''' <summary>
    ''' Fill the requested dataset with the records from the table matching
    ''' the parameters passed in using the open SQL connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <remarks></remarks>

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams() As SqlParameter)
        ' Unlike FillLike, every condition here uses =, even for String values, so % and _ in a
        ' value are matched literally.
        Try

            Dim strSelect As String
            Dim spFilter As SqlParameter
            Dim lstConditions As New List(Of String)

            'Select command text for use in Select command
            strSelect = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldCustomerID], " & _
                        "[fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountTypeID], " & _
                        "[fldSaleDiscount], " & _
                        "[fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], " & _
                        "[fldSaleComputerName], " & _
                        "[fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], " & _
                        "[fldSaledHold], " & _
                        "[fldSalePostcode], " & _
                        "[fldSaleComplete], " & _
                        "[fldSaleInTender], " & _
                        "[fldSaleTaxTotal], " & _
                        "[fldSaleExported], " & _
                        "[SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Add the conditions to the SELECT statement.
            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
                End If
                ' Trimming the '@' gives the column name. For example, "@fldOperatorCode" becomes
                ' "[fldOperatorCode] = @fldOperatorCode".
                lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] = " & spFilter.ParameterName)
            Next
            If lstConditions.Count > 0 Then strSelect &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Add the parameters to the command object
                scCommand.Parameters.AddRange(aspParams)

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the requested dataset with the records from the table matching
    ''' the parameters passed in, ordered as specified, using the open SQL 
    ''' connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' This applies the exact-match filter of the Fill above, then appends the sort string
        ' after the WHERE clause.
        Try

            Dim strSelect As String
            Dim spFilter As SqlParameter
            Dim lstConditions As New List(Of String)

            'Select command text for use in Select command
            strSelect = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldCustomerID], " & _
                        "[fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountTypeID], " & _
                        "[fldSaleDiscount], " & _
                        "[fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], " & _
                        "[fldSaleComputerName], " & _
                        "[fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], " & _
                        "[fldSaledHold], " & _
                        "[fldSalePostcode], " & _
                        "[fldSaleComplete], " & _
                        "[fldSaleInTender], " & _
                        "[fldSaleTaxTotal], " & _
                        "[fldSaleExported], " & _
                        "[SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Add the conditions to the SELECT statement.
            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
                End If
                lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] = " & spFilter.ParameterName)
            Next
            If lstConditions.Count > 0 Then strSelect &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            'Manage the ORDER BY clause
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Add the parameters to the command object
                scCommand.Parameters.AddRange(aspParams)

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Fill the requested dataset with the records from the table matching
    ''' the parameters passed in using the open SQL connection provided and
    ''' using the LIKE operator for matching string criteria
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter)
        ' The conditions are built exactly as in the FillLike that opens its own connection. Only
        ' the ownership of the connection differs: the caller keeps it, and it is not disposed
        ' here.
        Try

            Dim strSelect As String
            Dim spFilter As SqlParameter
            Dim lstConditions As New List(Of String)

            'Select command text for use in Select command
            strSelect = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldCustomerID], " & _
                        "[fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountTypeID], " & _
                        "[fldSaleDiscount], " & _
                        "[fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], " & _
                        "[fldSaleComputerName], " & _
                        "[fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], " & _
                        "[fldSaledHold], " & _
                        "[fldSalePostcode], " & _
                        "[fldSaleComplete], " & _
                        "[fldSaleInTender], " & _
                        "[fldSaleTaxTotal], " & _
                        "[fldSaleExported], " & _
                        "[SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Add the conditions to the SELECT statement.
            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
                End If
                If TypeOf spFilter.Value Is String Then
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spFilter.ParameterName)
                Else
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] = " & spFilter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then strSelect &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Add the parameters to the command object
                scCommand.Parameters.AddRange(aspParams)

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the requested dataset with the records from the table matching
    ''' the parameters passed in, ordered as specified, using the open SQL 
    ''' connection provided and using the LIKE operator for matching string criteria
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="aspParams"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams() As SqlParameter)
        ' This combines the LIKE filter with the raw sort string on the caller's connection. The
        ' ORDER BY is still appended after the WHERE clause.
        Try

            Dim strSelect As String
            Dim spFilter As SqlParameter
            Dim lstConditions As New List(Of String)

            'Select command text for use in Select command
            strSelect = "SELECT " & _
                        "[fldSaleID], " & _
                        "[fldSaleDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldCustomerID], " & _
                        "[fldSaleMoneyReceived], " & _
                        "[fldDiscountResonID], " & _
                        "[fldDiscountTypeID], " & _
                        "[fldSaleDiscount], " & _
                        "[fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], " & _
                        "[fldSaleComputerName], " & _
                        "[fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], " & _
                        "[fldSaledHold], " & _
                        "[fldSalePostcode], " & _
                        "[fldSaleComplete], " & _
                        "[fldSaleInTender], " & _
                        "[fldSaleTaxTotal], " & _
                        "[fldSaleExported], " & _
                        "[SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Add the conditions to the SELECT statement.
            For Each spFilter In aspParams
                If Not spFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spFilter.ParameterName)
                End If
                If TypeOf spFilter.Value Is String Then
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spFilter.ParameterName)
                Else
                    lstConditions.Add("[" & spFilter.ParameterName.Trim(New Char() {"@"}) & "] = " & spFilter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then strSelect &= " WHERE " & Join(lstConditions.ToArray, " AND ")

            'Manage the ORDER BY clause
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Add the parameters to the command object
                scCommand.Parameters.AddRange(aspParams)

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Fill - Using SqlConnection with a single additional long parameter."

    ''' <summary>
    ''' Fill the requested dataset with the row with the given ID.
    ''' using the open SQL connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="lngfldSaleID"></param>
    ''' <remarks></remarks>

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           lngfldSaleID As Int64)
        ' This loads the row or rows with the given fldSaleID on the caller's connection. A
        ' missing ID adds nothing and raises no error.
        Try
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID"

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Add the parameters to the command object
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the requested dataset with the row with the given ID,
    ''' ordered as specified, using the open SQL connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="lngfldSaleID"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               lngfldSaleID As Int64)
        ' The sort string follows the WHERE clause, so the same syntax rules apply as in the other
        ' sorting overloads.
        Try
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                'Add the parameters to the command object
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "Fill - Using SqlConnection with SqlTransaction"

    ''' <summary>
    ''' Fill the requested dataset with all records from the table using the
    ''' open SQL connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <remarks></remarks>

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)
        ' stTransaction must be the transaction pending on scConnection. SqlClient requires a
        ' command on a connection with an open local transaction to be enlisted in it, and it
        ' rejects a transaction that belongs to another connection. Reading inside the transaction
        ' also returns rows it has written but not yet committed.
        Try
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill the requested dataset with all records from the table,
    ''' ordered as specified, using the open SQL connection provided.
    ''' </summary>
    ''' <param name="dsDataSet"></param>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <remarks></remarks>

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction)
        ' This is the transaction-aware form of the sorting overload. The transaction rules above
        ' and the sort string rules apply together.
        Try
            Dim strSelect As String

            'Select command text for use in Select command
            strSelect = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], " & _
                        "[fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], " & _
                        "[fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], " & _
                        "[fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], " & _
                        "[fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], " & _
                        "[fldSalePostcode], [fldSaleComplete], [fldSaleInTender], " & _
                        "[fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            'Create the Command
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Fill the table
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Sales")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


End Class
