' Reads rows of the CustomerOEMProduct table into the typed clsDtCustomerOEMProduct table, the
' clsDsCustomerOEMProduct dataset or a single clsDrCustomerOEMProduct row. Every method selects
' the same eleven columns. Some methods add a WHERE clause, either from the fixed customer-OEM id
' and product code pair or from caller-supplied SqlParameters matched with '=' or LIKE. The sort
' variants append an ORDER BY, and each one first passes its sort text through ValidateOrderBy.
' Most methods open their own connection from Connection.PcsConnectionString and fill through a
' SqlDataAdapter. GetDataRow instead runs on a connection the caller supplies. Failures come back
' wrapped in ApplicationException, except ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbCustomerOEMProduct

#Region " Methods - Public - Get Data Table Using SQL SELECT "

    ''' <summary>
    ''' Returns the rows for one customer-OEM id and product code as a typed table rather than a
    ''' dataset, sorted by the caller's text. The key values travel as parameters, but the sort text
    ''' is spliced straight into the SQL, which is why it is checked before anything is built.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String) As clsDbCustomerOEMProduct.clsDtCustomerOEMProduct

        Try

            ' ValidateOrderBy throws an ApplicationException for anything other than a comma list
            ' of column names with optional ASC/DESC. Because the call sits inside Try, that
            ' exception is caught below and wrapped again, so the caller sees the "Invalid sort
            ' order" text after this method's own prefix.
            ValidateOrderBy(strOrderBy)

            ' Example: strOrderBy "fldProductCode DESC" makes the statement end in "AND
            ' [fldProductCode] = @fldProductCode ORDER BY fldProductCode DESC".
            Dim strSelect As String = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode" & " ORDER BY " & strOrderBy

            ' Each call opens its own connection. Returning from inside the Using blocks disposes
            ' the adapter, the command and the connection, and disposing the connection closes it.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    ' The timeout is in seconds and applies to this one query.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value: a Long becomes bigint
                    ' and a String becomes nvarchar sized to the text. A Nothing product code
                    ' leaves the parameter without a value, so SQL Server rejects the query with a
                    ' missing-parameter error, which is then wrapped below.
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim dtClass As New clsDtCustomerOEMProduct
                        ' Fill adds the result rows to the typed table. With no matching rows, the
                        ' returned table is empty rather than Nothing.
                        sdaAdapter.Fill(dtClass)
                        Return dtClass
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as-is so that a thread abort is not reported as a
            ' data error by the general handler below.
            Throw
        Catch Exp As Exception
            ' Every other failure (connection, SQL or a rejected sort order) becomes an
            ' ApplicationException whose message names the table. The original exception is kept
            ' as InnerException, so its SQL details and stack are not lost.
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataTable: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

#End Region

#Region " Methods - Public - Get Data Set Using SQL SELECT "

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table.
    ''' </summary>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    Friend Shared Function GetDataSet() As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            ' There is no WHERE or ORDER BY, so every row comes back in whatever order SQL Server
            ' produces. The column list is the same in every method, so each one fills the same
            ' typed table shape.
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        ' Passing "CustomerOEMProduct" as the source table name makes Fill load
                        ' the typed table of that name inside the dataset. Without the name, Fill
                        ' would target a table called "Table" instead.
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table, in the specified order.
    ''' </summary>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsCustomerOEMProduct

        Try

            ' Validation comes before the SQL is built, so a bad sort order throws before any
            ' connection is opened.
            ValidateOrderBy(strOrderBy)

            Dim strSelect As String
            ' Only a sort is added, so all rows are returned. For example, "[fldCustomerOEMID],
            ' fldProductCode DESC" orders by id ascending and then by code descending within each
            ' id.
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct] ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table, filtered by the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">The list of parameters to query the data by.</param>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    ''' <remarks>
    ''' The parameters should match the column names that are to be used to search the data with an '=' condition.
    ''' For example: @fldEmployeeCode varchar(50)
    ''' would add the condition: [fldEmployeeCode] = @fldEmployeeCode
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            ' Holds one condition per parameter, in ParamArray order, which becomes the order of
            ' the conditions in the WHERE clause.
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            ' Each caller parameter becomes one equality condition. The column name is the
            ' parameter name without its '@', and all conditions are joined with AND.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams

                ' A name without a leading '@' is refused before any SQL runs, because the same
                ' name is written into the statement both as the column and as the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Trim removes '@' from both ends of the name, so "@fldProductCode" yields
                ' "[fldProductCode] = @fldProductCode".
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray no WHERE is appended, and the method returns every row,
            ' just like GetDataSet().
            If lstWhere.Count > 0 Then
                ' Example: parameters @fldCustomerOEMID and @fldProductCode give " WHERE
                ' [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode".
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, so their names are
                    ' exactly the placeholders built above. A SqlParameter that already belongs to
                    ' another command's collection throws when added here, so the same objects
                    ' cannot be passed to a second call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table, filtered by the specified parameters, in the specified order.
    ''' </summary>
    ''' <param name="strOrderBy">The column order by which the retrieved data should be ordered by.</param>
    ''' <param name="aspParams">The list of parameters to query the data by.</param>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    ''' <remarks>
    ''' The parameters should match the column names that are to be used to search the data with an '=' condition.
    ''' For example: @fldEmployeeCode varchar(50)
    ''' would add the condition: [fldEmployeeCode] = @fldEmployeeCode
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Unlike the Like variants, String values also get '=' here, so a '%' or '_' in a
                ' value is matched literally.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' The sort is checked only after the WHERE text is assembled, so a bad parameter name
            ' is reported before a bad sort order. Either way, no connection has been opened yet.
            ValidateOrderBy(strOrderBy)
            ' ORDER BY goes after the optional WHERE, as SQL requires. For example, parameter
            ' @fldProductCode with sort "fldCustomerOEMID DESC" gives "WHERE [fldProductCode] =
            ' @fldProductCode ORDER BY fldCustomerOEMID DESC".
            strSelect &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table, filtered by the specified parameters using the SQL "LIKE" condition.
    ''' </summary>
    ''' <param name="aspParams">The list of parameters to query the data by.</param>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    ''' <remarks>
    ''' The parameters should match the column names that are to be used to search the data with an 'LIKE' condition.
    ''' For example: @fldEmployeeCode varchar(50)
    ''' would add the condition: [fldEmployeeCode] LIKE @fldEmployeeCode
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Only parameters whose Value is a String get LIKE; numbers, dates, DBNull and
                ' Nothing fall back to '='. Wildcards come from the caller's value: "AB%" on
                ' @fldProductCode matches codes starting with AB, while "AB" with no '%' or '_'
                ' behaves much like equality.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed example: @fldProductCode = "AB%" and @fldCustomerOEMID = 5 as a Long give
            ' "WHERE [fldProductCode] LIKE @fldProductCode AND [fldCustomerOEMID] =
            ' @fldCustomerOEMID".
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Binding happens after the text is final; the placeholder names in the SQL
                    ' and the parameter names are the same strings, so they always line up.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table, filtered by the specified parameters using the SQL "LIKE" condition, in the specified order.
    ''' </summary>
    ''' <param name="strOrderBy">The column order by which the retrieved data should be ordered by.</param>
    ''' <param name="aspParams">The list of parameters to query the data by.</param>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    ''' <remarks>
    ''' The parameters should match the column names that are to be used to search the data with an 'LIKE' condition.
    ''' For example: @fldEmployeeCode varchar(50)
    ''' would add the condition: [fldEmployeeCode] LIKE @fldEmployeeCode
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' This uses the same String-only LIKE rule as GetDataSetLike, so a value that is
                ' not a String is matched exactly even in this LIKE search.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ValidateOrderBy(strOrderBy)
            ' The sort is appended last, after validation. For example, "AB%" on @fldProductCode
            ' with sort "[fldProductCode]" lists the matching codes in ascending order.
            strSelect &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table, filtered by the specified parameters.
    ''' </summary>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    Friend Shared Function GetDataSet(ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            ' The filter is fixed to the two key columns. Unlike the ParamArray overloads, the
            ' placeholders are hard-coded, so callers pass plain values instead of SqlParameter
            ' objects.
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]" & _
                " WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' These names must match the placeholders in the fixed WHERE text above. The
                    ' same AddWithValue typing applies, including the missing-value error for a
                    ' Nothing product code.
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing all rows from the "CustomerOEMProduct" table, filtered by the specified parameters, in the specified order.
    ''' </summary>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String) As clsDsCustomerOEMProduct

        Try

            ' Checked first, as in the other sort variants, so an invalid sort never reaches SQL
            ' Server.
            ValidateOrderBy(strOrderBy)

            Dim strSelect As String
            ' The text is the fixed key filter followed by the validated sort. For example,
            ' "fldProductCode" gives "... AND [fldProductCode] = @fldProductCode ORDER BY
            ' fldProductCode".
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]" & _
                " WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode" & _
                 " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataSet: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

#End Region

#Region " Methods - Public - Get Record Using SQL SELECT "

    ''' <summary>
    ''' Dataset containing one row from the "CustomerOEMProduct" table, filtered by the specified parameters.
    ''' </summary>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    Friend Shared Function GetRecord(ByVal lngfldCustomerOEMID As Long, ByVal strfldProductCode As String) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            ' This is the same query as GetDataSet(Long, String). Nothing in the SQL limits the
            ' result to one row, so the dataset holds however many rows match, possibly none.
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]" & _
                " WHERE [fldCustomerOEMID] = @fldCustomerOEMID AND [fldProductCode] = @fldProductCode"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldCustomerOEMID", lngfldCustomerOEMID)
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetRecord: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing one row from the "CustomerOEMProduct" table, filtered by the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">The list of parameters to query the data by.</param>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    ''' <remarks>
    ''' The parameters should match the column names that are to be used to search the data with an '=' condition.
    ''' For example: @fldEmployeeCode varchar(50)
    ''' would add the condition: [fldEmployeeCode] = @fldEmployeeCode
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            ' Builds the same equality filter as the ParamArray GetDataSet overload; only the
            ' label in the wrapped error message differs.
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetRecord: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

    ''' <summary>
    ''' Dataset containing one row from the "CustomerOEMProduct" table, filtered by the specified parameters using the SQL "LIKE" condition.
    ''' </summary>
    ''' <param name="aspParams">The list of parameters to query the data by.</param>
    ''' <returns>clsDsCustomerOEMProduct</returns>
    ''' <remarks>
    ''' The parameters should match the column names that are to be used to search the data with an 'LIKE' condition.
    ''' For example: @fldEmployeeCode varchar(50)
    ''' would add the condition: [fldEmployeeCode] LIKE @fldEmployeeCode
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsCustomerOEMProduct

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)
            ' Builds the same String-gets-LIKE filter as GetDataSetLike, again returning a dataset
            ' of every matching row.
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim clsDs As New clsDsCustomerOEMProduct
                        sdaAdapter.Fill(clsDs, "CustomerOEMProduct")
                        Return clsDs
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetRecord: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

    End Function

#End Region

#Region " Methods - Public - Get Data Row "

    ''' <summary>
    ''' Datarow containing the first row from the "CustomerOEMProduct" table.
    ''' </summary>
    ''' <param name="scConnection">The database connection.</param>
    ''' <returns>clsDrCustomerOEMProduct</returns>
    ''' <remarks> This methods uses an existing database connection. 
    ''' It is not recommended as it does not allow the row to be filled.
    ''' To fill the row (therefore allowing for changes to the retrieved data),
    ''' use the sdaAdapter.Fill(dtClass) method.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDbCustomerOEMProduct.clsDrCustomerOEMProduct

        ' Stays Nothing when the table has no rows, which is how an empty table is reported to the
        ' caller.
        Dim drClass As clsDbCustomerOEMProduct.clsDrCustomerOEMProduct = Nothing

        Try

            Dim strSelect As String
            ' There is no filter or sort, so the first row is simply whichever row SQL Server
            ' returns first.
            strSelect = "SELECT [fldCustomerOEMID], [fldProductCode], [fldCustomerOEMProductPrice], [fldCustomerOEMProductITemsPack], [fldCustomerOEMProductLabel1], [fldCustomerOEMProductLabel1Name], [fldCustomerOEMProductLabel2], [fldCustomerOEMProductLabel2Name], [fldCustomerOEMProductLabel3], [fldCustomerOEMProductLabel3Name], [fldCustomerOEMProductAltDescription] FROM [CustomerOEMProduct]"

            ' The caller owns scConnection: it is not opened, closed or disposed here.
            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and
            ' leaves an already open connection open.
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtClass As New clsDtCustomerOEMProduct
                        ' Every row of the table is loaded, even though only the first one is
                        ' kept.
                        sdaAdapter.Fill(dtClass)
                        If (dtClass.Rows.Count > 0) Then
                            ' Rows(0) is cast to the typed row class so the caller gets typed
                            ' access to its columns.
                            drClass = CType(dtClass.Rows(0), clsDrCustomerOEMProduct)
                        End If
                    End Using
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbCustomerOEMProduct.GetDataRow: Error retrieving data from table ""CustomerOEMProduct"": " & Exp.Message, Exp)
        End Try

        ' The single return after Try serves both the found-row path and the empty-table path.
        Return drClass

    End Function

#End Region

#Region " Methods - Private - Validation "

    ''' <summary>
    ''' Accepts only column names, optionally bracketed and followed by ASC or DESC, separated by commas.
    ''' </summary>
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)

        ' Nothing is checked first because Regex.IsMatch throws on a null input. The pattern
        ' accepts one or more comma-separated items, each a word-character name, optionally in
        ' brackets, optionally followed by ASC or DESC in any letter case. "[fldProductCode] desc,
        ' fldCustomerOEMID" passes. An empty string fails because at least one name is required,
        ' and "fldProductCode; x" fails because ';' is not a word character.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[\w+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*(\[\w+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' The rejected text is echoed in the message; a Nothing value concatenates as an empty
            ' string.
            Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
        End If

    End Sub

#End Region

End Class
