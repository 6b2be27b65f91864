' Reads rows from the SQL Server table Sales and returns them either in a clsDtSales table or
' inside a clsDsSales set under the table name "Sales". Each method follows the same path. It
' builds a SELECT over a fixed column list and may add a WHERE clause, built either from
' caller-supplied SqlParameter objects or from a single fldSaleID. It may then append ORDER BY
' text from OrderByTerm, opens a connection from Connection.PcsConnectionString, and fills the
' result with a SqlDataAdapter. These methods keep no state between calls; each creates and
' disposes its own connection, command and adapter, and failures other than a thread abort come
' back wrapped in an ApplicationException that keeps the inner exception.
Partial Friend NotInheritable Class clsDbSales

#Region "Select Statement Methods"

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSales

        Try

            ' The selected columns, in the order the adapter loads them; each method holds its own
            ' copy of this list, so adding or removing a column means editing every method in this
            ' file.
            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            ' Starts without a WHERE clause; the loop below supplies one only when parameters are
            ' given.
            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales]"
            Dim asCriteria As New List(Of String)
            ' The column to filter is taken from the parameter name itself, so each name must be
            ' "@" followed by an exact column name of Sales; the name goes into the SQL text
            ' inside brackets, while the value travels only as a parameter. All names are checked
            ' while the SQL is built, before any connection is opened, so a bad name fails without
            ' a database round trip.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the Catch below wraps it again
                    ' and the caller sees an outer ApplicationException whose message includes
                    ' this one.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String takes the LIKE branch; Nothing,
                ' DBNull, numbers, dates and Booleans all fall through to =. LIKE adds no
                ' wildcards of its own, so the caller puts them in the value: "Smith%" matches any
                ' value starting with Smith.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes "@" from both ends of the name, so "@fldSaleComputerName"
                    ' becomes [fldSaleComputerName].
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Join places " AND " only between clauses, so a single parameter yields one clause
            ' with no stray AND.
            If asCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Using disposes the connection even when Open or Fill throws, so the explicit Close
            ' further down is reached only on success.
            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    ' Limits the query to 30 seconds; a slower query raises a SqlException, which
                    ' reaches the caller wrapped by the Catch below.
                    cmdSql.CommandTimeout = 30
                    ' The caller's own parameter objects are attached, not copies; ADO.NET refuses
                    ' a SqlParameter that already belongs to another command's collection, so
                    ' callers should create new parameter objects for every call.
                    cmdSql.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        ' Assigning to the function name sets the return value before Fill runs;
                        ' if Fill throws, the Catch raises instead, so a caller never receives a
                        ' partly loaded table.
                        GetDataTableLike = New clsDbSales.clsDtSales
                        ' Fill adds one row per matching record; no matches leave the table empty
                        ' rather than raising.
                        sdaAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped, so code that watches
            ' for aborts still sees the original exception type.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with its message appended and the original kept as
            ' InnerException. This covers connection errors, SQL errors from a parameter name that
            ' is not a column, and the name check above.
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Same filtering as GetDataTableLike, followed by an ORDER BY clause whose text comes from
    ''' OrderByTerm(strOrderBy). It is joined after the WHERE clause because ORDER BY must come last
    ''' in the statement.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales]"
            Dim asCriteria As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The LIKE or = choice is made per parameter here exactly as in GetDataTableLike,
                ' so both methods return the same rows for the same arguments, differing only in
                ' order.
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            ' ORDER BY is appended even when no filter was added, giving "SELECT ... FROM [Sales]
            ' ORDER BY ..." in that case.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    ' As in GetDataTableLike, each parameter object may belong to only one
                    ' command's collection at a time.
                    cmdSql.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataTableLikeSort = New clsDbSales.clsDtSales
                        sdaAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Loads the rows whose fldSaleID equals the given value into a clsDtSales table; an ID with no
    ''' row gives an empty table, not an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldSaleID As Long) As clsDtSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            ' The WHERE clause is fixed text here, so no column name comes from the caller.
            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument and sends it as
                    ' bigint.
                    cmdSql.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataTable = New clsDbSales.clsDtSales
                        sdaAdapter.Fill(GetDataTable)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' As GetDataTable, with the OrderByTerm text placed after the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldSaleID As Long) As clsDtSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            ' OrderByTerm runs while the string is built, before the connection opens, so any
            ' exception it raises is wrapped by the Catch like other failures.
            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales] WHERE [fldSaleID] = @fldSaleID ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataTableSort = New clsDbSales.clsDtSales
                        sdaAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataTable: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns every row of Sales, with no filter or sort, in a new clsDsSales. Visual Basic
    ''' prefers an overload without ParamArray, so a call of GetDataSet() with no arguments binds
    ''' here rather than to the parameter overload; both would return the same rows.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales]"

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSet = New clsDsSales()
                        ' Passing "Sales" as the source table name makes the adapter load rows
                        ' into the set's table of that name, adding the table if the set has none;
                        ' callers read the result through that name.
                        sdaAdapter.Fill(GetDataSet, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns all rows of Sales, sorted by the OrderByTerm text, in a clsDsSales. A call with only
    ''' a string argument binds here, not to the ParamArray overload further down.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            ' With no filter, ORDER BY follows the table name directly.
            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSetSort = New clsDsSales()
                        sdaAdapter.Fill(GetDataSetSort, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Exact-match filter. Unlike the Like variants, every parameter is compared with =, strings
    ''' included, so a value of "AB%" matches only text that literally contains the % sign. An empty
    ''' argument list leaves off WHERE and returns all rows; a single Long argument binds to
    ''' GetDataSet(Long) instead.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales]"
            Dim asCriteria As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes "[column] = @name", with the column taken from the name
                ' after "@" is trimmed from both ends.
                asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSet = New clsDsSales()
                        ' Rows land in the set's Sales table, the same place every set-returning
                        ' method here fills.
                        sdaAdapter.Fill(GetDataSet, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Same exact-match filter as the ParamArray GetDataSet, then the OrderByTerm text. A call
    ''' whose second argument is a Long binds to GetDataSetSort(String, Long) further down instead.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales]"
            Dim asCriteria As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If asCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, or straight after [Sales] when no parameters were
            ' given.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSetSort = New clsDsSales()
                        sdaAdapter.Fill(GetDataSetSort, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Set-returning counterpart of GetDataTableLike: string values use LIKE, others use =, clauses
    ''' are joined by AND, and the result fills the set's Sales table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales]"
            Dim asCriteria As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Because the choice is per parameter, one call can mix both forms. A String for
                ' @fldSaleHoldComment and a Boolean for @fldSaleComplete give
                ' "[fldSaleHoldComment] LIKE @fldSaleHoldComment AND [fldSaleComplete] =
                ' @fldSaleComplete".
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSetLike = New clsDsSales()
                        sdaAdapter.Fill(GetDataSetLike, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' GetDataSetLike with the OrderByTerm text appended after the WHERE clause, or after [Sales]
    ''' when no parameters are passed.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales]"
            Dim asCriteria As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If asCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    ' The same parameter objects named in the WHERE clause are attached here; a
                    ' name in the SQL without a matching parameter would make the query fail when
                    ' Fill runs.
                    cmdSql.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSetLikeSort = New clsDsSales()
                        sdaAdapter.Fill(GetDataSetLikeSort, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows with the given fldSaleID in a clsDsSales. A Long argument binds here rather
    ''' than to the ParamArray overload of GetDataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldSaleID As Long) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    ' Sent as bigint, inferred from the Long argument.
                    cmdSql.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSet = New clsDsSales()
                        sdaAdapter.Fill(GetDataSet, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Single-ID lookup in a clsDsSales, with the OrderByTerm text after the fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldSaleID As Long) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales] WHERE [fldSaleID] = @fldSaleID ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetDataSetSort = New clsDsSales()
                        sdaAdapter.Fill(GetDataSetSort, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSales.GetDataSet: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Runs the same query as GetDataSet(Long) and fills the set's Sales table the same way. The
    ''' table is empty when no row has this fldSaleID; a missing ID does not raise.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldSaleID As Long) As clsDsSales

        Try

            Const strColNames As String = "[fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], [fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], [fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], [fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], [fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], [fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], [SaleInTenderTimestampUtc]"

            Dim strSql As String = "SELECT " & strColNames & " FROM [Sales] WHERE [fldSaleID] = @fldSaleID"

            Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnDatabase.Open()
                Using cmdSql As New SqlClient.SqlCommand(strSql, cnDatabase)
                    cmdSql.CommandTimeout = 30
                    cmdSql.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSql)
                        GetRecord = New clsDsSales()
                        sdaAdapter.Fill(GetRecord, "Sales")
                    End Using
                End Using
                cnDatabase.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord, appends the underlying message, and keeps the original
            ' as InnerException.
            Throw New ApplicationException("clsDbSales.GetRecord: Error retrieving data from table ""Sales"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
