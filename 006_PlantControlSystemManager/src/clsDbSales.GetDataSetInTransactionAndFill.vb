' Reads rows of the Sales table into typed clsDsSales datasets or into a caller's DataSet,
' building every SELECT from one fixed column list. The filtered overloads turn each SqlParameter
' into a WHERE condition on the column spelled by the parameter's name, joined with AND, and the
' Like overloads switch string values to LIKE. The sort overloads check the ORDER BY text against
' SortListPattern before appending it. GetDataSet, GetRecord and their variants run on a
' connection and transaction the caller supplies, while Fill and FillSort open and close their own
' connection from modGlobals.Connection.PcsConnectionString. Every failure except a thread abort
' reaches the caller as an ApplicationException that wraps the cause.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbSales

#Region "Get DataSets"

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ParamArray aspParams() As SqlParameter) As clsDsSales
        ' The Try covers building the SQL as well as running it, so validation errors come back
        ' wrapped the same way as database errors.
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            ' The columns are named one by one, so the result keeps this set and order of columns.
            ' A column added to the typed dataset must be added here and to the same list in every
            ' other method of this file.
            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                ' Names must start with '@' because each name serves both as the SQL variable and,
                ' once trimmed, as the column name. The exception thrown here is caught by the
                ' general Catch below, so the caller sees it wrapped, with the clsDbSales prefix
                ' in front of this message.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The parameter name doubles as the column name: Trim strips '@' from both ends
                ' and the result is bracketed, so '@fldSalePostcode' becomes [fldSalePostcode] =
                ' @fldSalePostcode. A name that matches no Sales column fails only when SQL Server
                ' runs the query.
                aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aspWhereFields.Count > 0 Then
                ' The WHERE is added only when there is at least one condition, since a bare WHERE
                ' would be invalid SQL.
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If

            ' Passing stTransaction lets the query run inside the caller's open transaction and
            ' see that transaction's own uncommitted changes. SqlCommand will not run on a
            ' connection with a pending local transaction unless that transaction is set here, and
            ' Nothing is passed when no transaction is active.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds; after that the command fails with a timeout, which is wrapped
                ' like any other error.
                scCommand.CommandTimeout = 30
                ' The same parameter objects that produced the WHERE text are attached, so each
                ' @name in the SQL receives its value.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsSales
                    ' Fill leaves an already open connection open for the caller, which is needed
                    ' while a transaction is pending. Rows go into the dataset's Sales table, and
                    ' no matching rows gives an empty table rather than an error.
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and the method name is put in
            ' front of its message.
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filtering as GetDataSet and then adds an ORDER BY from strOrderBy. The sort
    ''' text is validated only after the WHERE text is built, so a bad parameter name is reported
    ''' before a bad sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ParamArray aspParams() As SqlParameter) As clsDsSales
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aspWhereFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If
            ' Only column names, each with an optional ASC or DESC, are allowed, because the sort
            ' text is appended to the SQL as it stands. "[fldSaleDateTime] DESC, fldSaleID"
            ' passes, but anything with a quote, semicolon or dash fails. An empty expression
            ' fails the match and Nothing makes IsMatch throw, and both end up as the
            ' ApplicationException from the Catch below.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' ORDER BY must follow the WHERE clause, which is why it is appended last.
            strSql = strSql & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsSales
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            ' This sorted overload reuses the GetDataSet prefix, so its logged errors read as
            ' coming from GetDataSet.
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction, _
                                            ParamArray aspParams() As SqlParameter) As clsDsSales
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the parameter's SqlDbType. A
                ' Nothing or DBNull value is not a String and gets '=', and '= NULL' matches no
                ' rows under the default ANSI_NULLS setting.
                If TypeOf (aspParam.Value) Is String Then
                    'Use a Like comparison if the field is a string field.
                    aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    'Use a Equals comparison for all other field types.
                    aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aspWhereFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsSales
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            ' This overload also reports as GetDataSet, so its message does not show whether the
            ' Like or the exact overload failed.
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Combines the LIKE matching of GetDataSetLike with the sort of GetDataSetSort. String values
    ''' become LIKE conditions, and the validated strOrderBy is appended after them.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ParamArray aspParams() As SqlParameter) As clsDsSales
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' A string value containing % or _ is read as a wildcard here, so matching those
                ' characters literally needs escaping by the caller.
                If TypeOf (aspParam.Value) Is String Then
                    'Use a Like comparison if the field is a string field.
                    aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    'Use a Equals comparison for all other field types.
                    aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aspWhereFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If
            ' This is the same SortListPattern check as in GetDataSetSort; an invalid sort is
            ' thrown inside the Try and so arrives wrapped in a second ApplicationException.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSql = strSql & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsSales
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one sale by its fldSaleID on the caller's connection and transaction. When no sale
    ''' has that ID, the returned Sales table is empty; no exception signals a missing record.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal lngfldSaleID As Int64) As clsDsSales
        Try
            Dim strSql As String

            ' The ID condition is part of the SQL text itself, so no parameter names need checking
            ' here.
            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 value, which maps to bigint.
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsSales
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as the Int64 GetDataSet and differs only in the method name in its error
    ''' text, so either can be used for a single sale.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal lngfldSaleID As Int64) As clsDsSales
        Try
            Dim strSql As String

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsSales
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetRecord: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same SQL and behaviour as the ParamArray GetDataSet, with exact matches joined by AND.
    ''' Nothing limits the result to one row, so a filter on a column that is not unique can return
    ''' many rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                    ByVal stTransaction As SqlTransaction, _
                                    ParamArray aspParams() As SqlParameter) As clsDsSales
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aspWhereFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    Dim dsData As New clsDsSales
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetRecord: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The record form of GetDataSetLike: string values use LIKE and all others use '='. Its error
    ''' text carries the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ParamArray aspParams() As SqlParameter) As clsDsSales
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    'Use a Like comparison if the field is a string field.
                    aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    'Use a Equals comparison for all other field types.
                    aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aspWhereFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)

                    Dim dsData As New clsDsSales
                    daAdapter.Fill(dsData, "Sales")
                    Return dsData
                End Using ' daAdapter
            End Using ' scCommand

        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetRecord: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole Sales table into the caller's DataSet on a connection it opens itself,
    ''' outside any transaction. Rows are added to a Sales table in dsDataSet, which is created if
    ''' missing. Rows already there stay, and when that table has a primary key, rows with a
    ''' matching key are refreshed rather than duplicated.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSql As String

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"

            ' A fresh connection from the global connection string, so this read takes no part in
            ' any transaction the caller holds on another connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Sales")
                    End Using ' daAdapter
                End Using ' scCommand

                ' Closing here covers the normal path; if Fill throws, the Using block still
                ' disposes and closes the connection.
                scConnection.Close()
            End Using ' scConnection
        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            ' The underlying error stays available as InnerException.
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The unfiltered Fill with an ORDER BY. The sort text is checked before the SQL is built or a
    ''' connection is opened, so a rejected expression never reaches the database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSql As String

            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' With no WHERE clause, the ORDER BY can follow the table name directly.
            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales] ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Sales")
                    End Using ' daAdapter
                End Using ' scCommand

                scConnection.Close()
            End Using ' scConnection
        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            ' Reports under the Fill prefix, the same one the unsorted overloads use.
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's DataSet with Sales rows that match every parameter exactly, on its own
    ''' connection. With an empty parameter list it acts like the parameterless Fill and loads the
    ''' whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aspWhereFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' The connection was opened above and is closed below. The adapter writes
                        ' into dsDataSet's Sales table in the same way as the parameterless Fill.
                        daAdapter.Fill(dsDataSet, "Sales")
                    End Using ' daAdapter
                End Using ' scCommand

                scConnection.Close()
            End Using ' scConnection
        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The filtered, sorted Fill: WHERE conditions are built from the parameters first, then
    ''' strOrderBy is validated and appended, and the query runs on a connection this method opens
    ''' and closes.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspWhereFields As New List(Of String)

            strSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc] FROM [Sales]"
            For Each aspParam As SqlParameter In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aspWhereFields.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aspWhereFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(aspWhereFields.ToArray, " AND ")
            End If
            ' Checked after the WHERE loop, so a parameter missing its '@' is reported ahead of an
            ' invalid sort.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSql = strSql & " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dsDataSet, "Sales")
                    End Using ' daAdapter
                End Using ' scCommand

                scConnection.Close()
            End Using ' scConnection
        Catch exThread As Threading.ThreadAbortException
            'Do not log this as it is thrown by the system when restarting the app.
            Throw
        Catch ex As Exception
            ' Uses the same Fill prefix as the other three Fill overloads.
            Throw New ApplicationException("clsDbSales.Fill: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
