Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSales

#Region "Table Data Access Functions"

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table and
    ''' returns them in a <see cref="clsDtSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="lngfldSaleID">[Required] Specifies the value of the <b>SaleID</b> field for
    ''' the record to retrieve.<para></para> </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDtSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' If the requested records are not required to be sorted, then
    ''' it is more efficient to call the <see cref="clsDbSales.GetDataSet(SqlConnection, LONG)"></see> function.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Long) As clsDtSales

        ' Every failure ends in the catch below and is rewrapped with the method and table name,
        ' keeping the original as InnerException. That includes server errors, the timeout, and a
        ' Nothing or unusable connection. Fill opens a closed connection and closes it again
        ' afterwards; a connection that is already open is left open.
        Try
            ' Fill matches result columns to the typed table's columns by name. This column list
            ' is repeated in every method here, so a column rename or addition has to be made in
            ' each copy.
            Dim cmdSql As String

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID"

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Define parameters
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data table to store the data
                    Dim dtTable As New clsDtSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dtTable)

                    ' Return result
                    Return dtTable

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort is rethrown as it is, so it is not turned into an
            ' ApplicationException. It must stay above the general catch, because Visual Basic
            ' uses the first Catch clause whose type matches.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataTable: " & _
                                        "Error retrieving data from table """ & _
                                        "Sales" & """: " & _
                                        excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table and
    ''' returns them in a <see cref="clsDtSales"></see> object.
    ''' </summary>
    ''' <param name="strOrderBy">Specifies the fields to sort the results by.</param>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="lngfldSaleID">[Required] Specifies the value of the <b>SaleID</b> field for
    ''' the record to retrieve.<para></para> </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDtSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlConnection, _
                                    ByVal lngfldSaleID As Long) As clsDtSales

        ' A rejected sort text is thrown inside this Try, so it too reaches the caller wrapped in
        ' the method's ApplicationException, with the "Invalid ORDER BY clause" exception as
        ' InnerException.
        Try
            ' The sort text is pasted into the SQL rather than passed as a parameter, because SQL
            ' Server cannot take column names as parameters, so this pattern is the only check on
            ' it. It allows column names, each with an optional ASC or DESC. For example
            ' "[fldSaleDateTime] DESC, fldSaleID" passes, but any text containing a semicolon,
            ' quote, minus sign or parenthesis is rejected. Appending "" turns Nothing into an
            ' empty string, so IsMatch is never handed Nothing and cannot throw
            ' ArgumentNullException.
            Dim cmdSql As String

            ' Only allow field names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Define parameters
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data table to store the data
                    Dim dtTable As New clsDtSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dtTable)

                    ' Return result
                    Return dtTable

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataTable: " & _
                                        "Error retrieving data from table """ & _
                                        "Sales" & """: " & _
                                        excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' This version of the <b>GetDataSet</b> function has no <i>WHERE</i> clause
    ''' in the SQL command, and so will return all records from the <b>Sales</b> table.
    ''' </remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As clsDsSales

        ' There is no WHERE and no ORDER BY, so every row is returned, in whatever order the
        ' server produces.
        Try
            ' Fill(dataSet, "Sales") puts rows into the data set's table named Sales. That name
            ' must match the typed table, or the adapter adds a separate table instead.
            Dim cmdSql As String

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="strOrderBy">Specifies the fields to sort the results by.</param>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' This version of the <b>GetDataSet</b> function has no <i>WHERE</i> clause
    ''' in the SQL command, and so will return all records from the <b>Sales</b> table.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                 scConnection As SqlConnection) As clsDsSales

        ' The sort text is checked before the SQL is built. An empty sort text passes the check
        ' and leaves the rows unsorted.
        Try
            Dim cmdSql As String

            ' Only allow field names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table that match a
    ''' specified WHERE clause and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="aspParams">An Array of <b>SqlParameter</b> objects containing the parameters
    ''' to use in the <i>WHERE</i> clause of the SQL command when retrieving the record.</param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' The <i>WHERE</i> clause is constructed from the parameters provided in the <paramref name="aspParams"></paramref>
    ''' parameter. Each parameter must have a <see cref="SqlParameter.ParameterName"></see> value
    ''' that begins with the '@' symbol (e.g. "@paramname"). The parameter names must match
    ''' the field names that they relate to.
    ''' </para>
    ''' <para>
    ''' The WHERE clause contructed to this function uses the '=' condition. For the '=' condition
    ''' to match, the field must exactly equal the value provided in the parameter.
    ''' This means that strings must match the full field, including
    ''' any spaces in the field (which is common in a fixed-length string field).
    ''' If partial or wildcard string matches are required, then use the
    ''' <see cref="GetDataSetLike"></see> function.
    ''' </para>
    ''' <para>
    ''' Value type fields (e.g. <b>Date</b>, <b>Double</b>, <b>Boolean</b> and <b>Integer</b> fields etc...)
    ''' can not be NULL, and so must have the '=' condition, not LIKE.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                                 ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

        ' With no parameters the loop adds nothing and no WHERE is written, so the whole table
        ' comes back, as in GetDataSet(connection). An explicit Nothing array fails in the loop
        ' and is wrapped below. AddRange attaches each SqlParameter to this command's collection,
        ' and a parameter can belong to only one collection. The same SqlParameter objects
        ' therefore cannot be passed to a second call.
        Try
            Dim cmdSql As String
            Dim spParam As SqlParameter
            ' Holds one condition per parameter, in array order, joined with AND below. Every
            ' condition must hold for a row to be returned.
            Dim lstWhere As New List(Of String)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Add WHERE clause to SQL statement
            For Each spParam In aspParams
                ' Without this check a name such as "fldCustomerID" would produce "[fldCustomerID]
                ' = fldCustomerID". That compares the column with itself and quietly matches every
                ' row where the column is not NULL. A Nothing entry in the array fails here with
                ' NullReferenceException, which the catch below wraps.
                If (spParam.ParameterName.StartsWith("@") = False) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips every '@' from both ends of the name, so "@fldCustomerID" gives
                ' "[fldCustomerID] = @fldCustomerID". The stripped name goes into the SQL text
                ' unchanged, so it must be the exact column name. An unknown name fails at the
                ' server as an invalid column and is wrapped below.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL statement
            If (lstWhere.Count > 0) Then _
                cmdSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table that match a
    ''' specified WHERE clause and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="strOrderBy">Specifies the fields to sort the results by.</param>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="aspParams">An Array of <b>SqlParameter</b> objects containing the parameters
    ''' to use in the <i>WHERE</i> clause of the SQL command when retrieving the record.</param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' The <i>WHERE</i> clause is constructed from the parameters provided in the <paramref name="aspParams"></paramref>
    ''' parameter. Each parameter must have a <see cref="SqlParameter.ParameterName"></see> value
    ''' that begins with the '@' symbol (e.g. "@paramname"). The parameter names must match
    ''' the field names that they relate to.
    ''' </para>
    ''' <para>
    ''' The WHERE clause contructed to this function uses the '=' condition. For the '=' condition
    ''' to match, the field must exactly equal the value provided in the parameter.
    ''' This means that strings must match the full field, including
    ''' any spaces in the field (which is common in a fixed-length string field).
    ''' If partial or wildcard string matches are required, then use the
    ''' <see cref="GetDataSetLike"></see> function.
    ''' </para>
    ''' <para>
    ''' Value type fields (e.g. <b>Date</b>, <b>Double</b>, <b>Boolean</b> and <b>Integer</b> fields etc...)
    ''' can not be NULL, and so must have the '=' condition, not LIKE.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                 scConnection As SqlConnection, _
                                                 ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

        ' The same rules apply as in GetDataSet with parameters: names need a leading '@' and must
        ' equal the column names, and no parameters means no filter. The sort text is then checked
        ' as in the other sort methods.
        Try
            Dim cmdSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Add WHERE clause to SQL statement
            For Each spParam In aspParams
                ' This check rejects names without a leading '@' for the same reason as in
                ' GetDataSet: without the '@' the column would be compared with itself.
                If (spParam.ParameterName.StartsWith("@") = False) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The WHERE clause is added before the ORDER BY below, because SQL requires that
                ' order in the statement text.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL statement
            If (lstWhere.Count > 0) Then _
                cmdSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Only allow field names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Add ORDER BY clause to SQL statement
            cmdSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table that match a
    ''' specified WHERE clause and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="aspParams">An Array of <b>SqlParameter</b> objects containing the parameters
    ''' to use in the <i>WHERE</i> clause of the SQL command when retrieving the record.</param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' The <i>WHERE</i> clause is constructed from the parameters provided in the <paramref name="aspParams"></paramref>
    ''' parameter. Each parameter must have a <see cref="SqlParameter.ParameterName"></see> value
    ''' that begins with the '@' symbol (e.g. "@paramname"). The parameter names must match
    ''' the field names that they relate to.
    ''' </para>
    ''' <para>
    ''' The WHERE clause contructed to this function uses the '=' condition, except for for
    ''' <b>String</b> fields, which use the 'LIKE' condition. For the 'LIKE' condition to match,
    ''' the field must contain the value provided in the parameter.
    ''' This means that strings may contain additional characters outside those specified
    ''' in the parameter (such as spaces in the middle or at the end of a string).
    ''' This can be useful for fixed-length character fields, which are often padded with
    ''' trailing spaces.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, _
                                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

        ' Parameters are handled as in GetDataSet, except that string values use LIKE. Nothing
        ' returns a single row unless the caller's values make it so, and no parameters returns
        ' the whole table.
        Try
            Dim cmdSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Add WHERE clause to SQL statement
            For Each spParam In aspParams
                ' Without the leading '@', the condition would compare the column with itself.
                If (spParam.ParameterName.StartsWith("@") = False) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice between LIKE and "=" depends only on the .NET type of Value, not on
                ' SqlDbType. A Value of Nothing or DBNull is not a String, so it gets "=". Under
                ' the server's default ANSI_NULLS setting, comparing with NULL that way matches no
                ' rows. A Char value also gets "=".
                If (TypeOf (spParam.Value) Is String) Then

                    ' No wildcards are added here; the pattern is the value exactly as the caller
                    ' gave it. For example "SMI%" matches text starting with "SMI", while "SMI"
                    ' alone matches only text equal to it. Any %, _ or [ already in the value acts
                    ' as a pattern character, not a literal.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including Nothing, DBNull and dates, use "=" here.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL statement
            If (lstWhere.Count > 0) Then _
                cmdSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table that match a
    ''' specified WHERE clause and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="strOrderBy">Specifies the fields to sort the results by.</param>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="aspParams">An Array of <b>SqlParameter</b> objects containing the parameters
    ''' to use in the <i>WHERE</i> clause of the SQL command when retrieving the record.</param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' The <i>WHERE</i> clause is constructed from the parameters provided in the <paramref name="aspParams"></paramref>
    ''' parameter. Each parameter must have a <see cref="SqlParameter.ParameterName"></see> value
    ''' that begins with the '@' symbol (e.g. "@paramname"). The parameter names must match
    ''' the field names that they relate to.
    ''' </para>
    ''' <para>
    ''' The WHERE clause contructed to this function uses the '=' condition, except for for
    ''' <b>String</b> fields, which use the 'LIKE' condition. For the 'LIKE' condition to match,
    ''' the field must contain the value provided in the parameter.
    ''' This means that strings may contain additional characters outside those specified
    ''' in the parameter (such as spaces in the middle or at the end of a string).
    ''' This can be useful for fixed-length character fields, which are often padded with
    ''' trailing spaces.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                     scConnection As SqlConnection, _
                                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

        ' Filtering works as in GetDataSetLike, and sorting is checked as in the other sort
        ' methods. Both checks run before any command is created, so a rejected name or sort text
        ' never reaches the server.
        Try
            Dim cmdSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Add WHERE clause to SQL statement
            For Each spParam In aspParams
                ' A name without '@' is rejected, for the same reason as in GetDataSet.
                If (spParam.ParameterName.StartsWith("@") = False) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The LIKE or "=" choice follows the same rules as in GetDataSetLike: strings get
                ' LIKE with no wildcards added, and Nothing or DBNull gets "=".
                If (TypeOf (spParam.Value) Is String) Then

                    ' The value is used as the pattern exactly as given, with no % added.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL statement
            If (lstWhere.Count > 0) Then _
                cmdSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Only allow field names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Add ORDER BY clause to SQL statement
            cmdSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="lngfldSaleID">[Required] Specifies the value of the <b>SaleID</b> field for
    ''' the record to retrieve.<para></para> </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' If the requested record needs to be sorted, then
    ''' use the <see cref="clsDbSales.GetDataSetSort(String, SqlConnection, Long)"></see> function.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal lngfldSaleID As Long) As clsDsSales

        ' This runs the same query as GetDataTable(connection, id) but returns the rows inside the
        ' data set's "Sales" table. AddWithValue with a Long sends the value as BigInt.
        Try
            Dim cmdSql As String

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID"

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Define parameters
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                        "Error retrieving data from table """ & _
                                        "Sales" & """: " & _
                                        excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="strOrderBy">Specifies the fields to sort the results by.</param>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="lngfldSaleID">[Required] Specifies the value of the <b>SaleID</b> field for
    ''' the record to retrieve.<para></para> </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal lngfldSaleID As Long) As clsDsSales

        ' The sort text is checked first, as in GetDataTableSort, and an empty sort text leaves the
        ' rows unsorted.
        Try
            Dim cmdSql As String

            ' Only allow field names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Define parameters
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataSet: " & _
                                        "Error retrieving data from table """ & _
                                        "Sales" & """: " & _
                                        excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves all records from the <b>Sales</b> table and
    ''' returns them in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="lngfldSaleID">[Required] Specifies the value of the <b>SaleID</b> field for
    ''' the record to retrieve.<para></para> </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain all the
    ''' matching records.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' The <i>WHERE</i> clause is constructed using the primary key fields
    ''' passed to this function. All primary key fields will be used with the 
    ''' '=' condition.
    ''' </para>
    ''' <para>
    ''' If the requested record needs to be sorted, then
    ''' use the <see cref="clsDbSales.GetDataSetSort(String, SqlConnection, Long)"></see> function.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
                                     lngfldSaleID As Long) As clsDsSales

        ' This runs the same SQL and behaves the same as GetDataSet(connection, id); only the
        ' error prefix differs. The result holds as many rows as match the key value, which may be
        ' none.
        Try
            Dim cmdSql As String

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales] " & _
                        "WHERE [fldSaleID] = @fldSaleID"

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Define parameters
                cmdSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetRecord: " & _
                                        "Error retrieving data from table """ & _
                                        "Sales" & """: " & _
                                        excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a unique record from the <b>Sales</b> table and
    ''' returns it in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="aspParams">An Array of <b>SqlParameter</b> objects containing the primary key parameters
    ''' to use in the WHERE clause of the SQL command when retrieving the record.<para></para>
    ''' </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain only one record representing
    ''' the requested record, or no records if no matching record was found.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' The <i>WHERE</i> clause is constructed from the parameters provided in the <paramref name="aspParams"></paramref>
    ''' parameter. Each parameter must have a <see cref="SqlParameter.ParameterName"></see> value
    ''' that begins with the '@' symbol (e.g. "@paramname"). The parameter names must match
    ''' the field names that they relate to.
    ''' </para>
    ''' <para>
    ''' The WHERE clause contructed to this function uses the '=' condition. For the '=' condition
    ''' to match, the field must exactly equal the value provided in the parameter.
    ''' This means that strings must match the full field, including
    ''' any spaces in the field (which is common in a fixed-length string field).
    ''' If partial or wildcard string matches are required, then use the
    ''' <see cref="GetDataSetLike"></see> function.
    ''' </para>
    ''' <para>
    ''' Value type fields (e.g. <b>Date</b>, <b>Double</b>, <b>Boolean</b> and <b>Integer</b> fields etc...)
    ''' can not be NULL, and so must have the '=' condition, not LIKE.
    ''' </para>
    ''' <para>
    ''' If the requested record needs to be sorted, then
    ''' use the <see cref="clsDbSales.GetDataSetSort(String, SqlConnection, Long)"></see> function.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

        ' Conditions are built as in GetDataSet with parameters. Nothing here limits the result to
        ' one row: it holds every matching row, and with no parameters it holds the whole table.
        Try
            Dim cmdSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Add WHERE clause to SQL statement
            For Each spParam In aspParams
                ' A name without '@' would compare the column with itself and match far more rows
                ' than intended.
                If (spParam.ParameterName.StartsWith("@") = False) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name minus its '@' must be the exact column name; for example "@fldSaleID"
                ' gives "[fldSaleID] = @fldSaleID".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Add WHERE clause to SQL statement
            If (lstWhere.Count > 0) Then _
                cmdSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetRecord: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a unique record from the <b>Sales</b> table and
    ''' returns it in a <see cref="clsDsSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="aspParams">An Array of <b>SqlParameter</b> objects containing the primary key parameters
    ''' to use in the WHERE clause of the SQL command when retrieving the record.<para /></param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDsSales"></see> class.
    ''' The returned object will contain only one record representing
    ''' the requested record, or no records if no matching record was found.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' The <i>WHERE</i> clause is constructed from the parameters provided in the <paramref name="aspParams"></paramref>
    ''' parameter. Each parameter must have a <see cref="SqlParameter.ParameterName"></see> value
    ''' that begins with the '@' symbol (e.g. "@paramname"). The parameter names must match
    ''' the field names that they relate to.
    ''' </para>
    ''' <para>
    ''' The WHERE clause contructed to this function uses the '=' condition, except for for
    ''' <b>String</b> fields, which use the 'LIKE' condition. For the 'LIKE' condition to match,
    ''' the field must contain the value provided in the parameter.
    ''' This means that strings may contain additional characters outside those specified
    ''' in the parameter (such as spaces in the middle or at the end of a string).
    ''' This can be useful for fixed-length character fields, which are often padded with
    ''' trailing spaces.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsSales

        ' Conditions are built as in GetDataSetLike. The number of rows returned depends only on
        ' what the patterns and values match.
        Try
            Dim cmdSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Add WHERE clause to SQL statement
            For Each spParam In aspParams
                ' A name without '@' is rejected, for the same reason as in GetDataSet.
                If (spParam.ParameterName.StartsWith("@") = False) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The LIKE or "=" choice follows the same rules as in GetDataSetLike: only String
                ' values get LIKE, and the caller supplies any wildcards.
                If (TypeOf (spParam.Value) Is String) Then

                    ' The caller supplies any wildcards; a string with none matches only equal
                    ' text.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Nothing or DBNull values use "=" and so match no NULL fields.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add WHERE clause to SQL statement
            If (lstWhere.Count > 0) Then _
                cmdSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data set to store the data
                    Dim dsDataSet As New clsDsSales

                    ' Fill the data table
                    adpTableAdapter.Fill(dsDataSet, "Sales")

                    ' Return result
                    Return dsDataSet

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetRecord: " & _
                                           "Error retrieving data from table """ & _
                                           "Sales" & """: " & _
                                           excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a record from the <b>Sales</b> table and
    ''' returns it in a <see cref="clsDbSales.clsDrSales"></see> object.
    ''' </summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the connection
    ''' to use to access the database.
    ''' </param>
    ''' <param name="stTransaction">A <b>SqlTransaction</b> object specifying the transaction
    ''' to be used to access the database.
    ''' </param>
    ''' <returns>
    ''' Returns an instance of a <see cref="clsDbSales.clsDrSales"></see> class.
    ''' The returned object will contain the first record retrieved.
    ''' If no records exist, the function will return a NULL value
    ''' (<b>Nothing</b> in Visual Basic).
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrSales

        ' Declare variables
        Dim drDataRow As clsDrSales = Nothing

        ' This query has no WHERE and no ORDER BY. It reads the whole table and keeps only the
        ' first row returned, and which row comes first is not fixed by the statement. If the
        ' connection has a pending local transaction, the command must carry that transaction or
        ' execution throws InvalidOperationException. Passing Nothing works only when no
        ' transaction is pending.
        Try
            ' The CommandTimeout of 30 seconds covers running the query, not opening the
            ' connection. When it expires a SqlException is raised and wrapped below.
            Dim cmdSql As String

            ' Store SQL statement in a string
            cmdSql = "SELECT [fldSaleID], [fldSaleDateTime], [fldOperatorCode], [fldCustomerID], " & _
                        "[fldSaleMoneyReceived], [fldDiscountResonID], [fldDiscountTypeID], " & _
                        "[fldSaleDiscount], [fldSaleInvoiceNumber], [fldSaleMarkDown], " & _
                        "[fldSaleComputerName], [fldSalesShiftID], [fldSaleGrandTotalEx], " & _
                        "[fldSaleHoldComment], [fldSaledHold], [fldSalePostcode], [fldSaleComplete], " & _
                        "[fldSaleInTender], [fldSaleTaxTotal], [fldSaleExported], [SaleNotes], " & _
                        "[SaleInTenderTimestampUtc] " & _
                        "FROM [Sales]"

            ' Create command
            Using cmdSelect As New SqlCommand(cmdSql, scConnection, stTransaction)

                ' Set a 30 second time out
                cmdSelect.CommandTimeout = 30

                ' Create the data adapter
                Using adpTableAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create the data table to store the data
                    Using dtDataTable As New clsDtSales

                        ' Fill the data table
                        adpTableAdapter.Fill(dtDataTable)

                        ' Return first record if it exists
                        If (dtDataTable.Rows.Count > 0) Then
                            ' On an empty table drDataRow stays Nothing, which is what the method
                            ' returns. The cast works only if clsDtSales creates clsDrSales rows;
                            ' otherwise InvalidCastException is raised and wrapped below.
                            drDataRow = CType(dtDataTable.Rows(0), clsDrSales)
                        End If

                    End Using

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' The thread abort passes through unchanged and must stay before the general catch.
            Throw

        Catch excError As Exception

            ' Throw exception
            Throw New ApplicationException("clsDbSales.GetDataRow: " & _
                                        "Error retrieving data from table """ & _
                                        "Sales" & """: " & _
                                        excError.Message, excError)

        End Try

        ' Return data row
        Return drDataRow

    End Function

#End Region

End Class
