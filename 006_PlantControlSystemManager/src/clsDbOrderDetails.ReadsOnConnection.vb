Option Explicit On
Option Compare Binary
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrderDetails

#Region " Select Methods "

#Region " Use these methods when you will only read from the data. "


    ''' <summary>
    ''' Returns a clsDtOrderDetails object populated with a single record from the DB.
    ''' </summary>
    ''' <param name="scConnection">A connection to the DataBase to read from.</param>
    ''' <param name="lngfldOrderID">The primary key value of the records to retrieve.</param>
    ''' <param name="strfldProductCode">The primary key value of the records to retrieve.</param>
    ''' <returns>A clsDtOrderDetails object populated with a single records.</returns>
    Friend Shared Function GetDataTable _
     (scConnection As SqlConnection, _
      lngfldOrderID As Long, strfldProductCode As String) _
      As clsDtOrderDetails

        ' Everything from building the SQL to filling the table sits inside this Try, so any
        ' failure in these steps reaches the caller wrapped by the general catch below.
        Try
            ' Filters on both columns of the composite key, so a match yields at most the one row
            ' for that order and product. No match yields an empty table rather than Nothing.
            Const strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails] " & _
             "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            ' The Using blocks dispose the command and adapter when the method returns. The table
            ' built inside them is not disposed, so it is still usable by the caller.
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds; 30 is also the SqlCommand default, so setting it here
                ' only makes the value explicit.
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so the Long binds as
                ' bigint and the String in the next line binds as nvarchar.
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtOrderDetails()
                    ' Fill opens the connection if it is closed and closes it again afterwards, so
                    ' callers may pass a closed connection. An open connection is left open.
                    adpToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' This catch must stay ahead of the general one; it lets a thread abort pass up
            ' unwrapped instead of being turned into an ApplicationException.
            Throw

        Catch exp As Exception
            ' The method label and table name are prefixed to the original message, and the
            ' original exception is kept as InnerException so callers can still inspect the
            ' underlying SqlException.
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataTable: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Same lookup as GetDataTable, with the rows ordered by a caller-supplied ORDER BY list that
    ''' CheckOrderBy accepts only if it names known columns.
    ''' </summary>
    Friend Shared Function GetDataTableSort _
     (strOrderBy As String, scConnection As SqlConnection, _
      lngfldOrderID As Long, strfldProductCode As String) _
       As clsDtOrderDetails

        ' CheckOrderBy is called inside this Try, so a rejected sort order is thrown before any
        ' query is sent and reaches the caller wrapped like any other failure.
        Try
            ' This is Dim rather than Const because the text includes a function call result,
            ' which cannot be part of a constant expression. The validated sort text is inserted
            ' into the SQL verbatim. For example, "fldOrderID DESC" produces "... AND
            ' [fldProductCode] = @fldProductCode ORDER BY fldOrderID DESC".
            Dim strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails] " & _
             "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The key values travel as parameters; only the sort list is spliced into the SQL
                ' text.
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtOrderDetails()
                    ' Filling the table with a single key match gives at most one row, so the
                    ' ORDER BY only matters if the key columns are not unique in the table.
                    adpToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataTable: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsOrderDetails object populated with all the records from the DB.
    ''' </summary>
    ''' <param name="scConnection">A connection to the DataBase to read from.</param>
    ''' <returns>A clsDsOrderDetails object populated with records.</returns>
    Friend Shared Function GetDataSet _
     (scConnection As SqlConnection) _
      As clsDsOrderDetails

        ' Any failure from here on, including a closed or broken connection, comes back as
        ' ApplicationException.
        Try
            ' No WHERE clause is used, so every row of the table is loaded into memory at once.
            Const strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    ' The dataset is created fresh on each call, so nothing from earlier calls
                    ' carries over into the result.
                    Dim dsToReturn As New clsDsOrderDetails()
                    ' The rows go into the dataset table named "OrderDetails". Fill creates a
                    ' table by that name if the dataset has none.
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' All rows of the table, sorted by the caller's column list after CheckOrderBy has accepted
    ''' it.
    ''' </summary>
    Friend Shared Function GetDataSetSort _
     (strOrderBy As String, scConnection As SqlConnection) _
      As clsDsOrderDetails

        Try
            ' The sort list comes directly after the FROM clause because there is no WHERE. For
            ' example, "fldProductCode ASC, fldOrderID" yields "FROM [OrderDetails] ORDER BY
            ' fldProductCode ASC, fldOrderID".
            Dim strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    ' Rows keep the server's ORDER BY order as Fill appends them to the
                    ' "OrderDetails" table.
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsOrderDetails object populated with records
    ''' that match the SqlParameter values that are passed in.
    ''' </summary>
    ''' <param name="scConnection">A connection to the DataBase to read from.</param>
    ''' <returns>A clsDsOrderDetails object populated with records.</returns>    
    Friend Shared Function GetDataSet _
     (scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) _
      As clsDsOrderDetails

        ' Builds an equality filter from the parameters themselves: each parameter's name, without
        ' its "@", is used as the column it compares against.
        Try
            ' This base text is shared by every branch below; the WHERE clause is appended only if
            ' at least one parameter is supplied.
            Const strSqlBase As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"
            Dim strSql As String = strSqlBase
            Dim lstWhereClauses As New Generic.List(Of String)
            ' With no parameters the loop does nothing, no WHERE is added, and the call returns
            ' the whole table just like GetDataSet(scConnection).
            For Each spParam As SqlParameter In aspParams
                ' The name must begin with "@" because the same text is used both as the SQL
                ' placeholder and, once stripped, as the column name. The ApplicationException
                ' thrown here is caught below and wrapped again, so its message appears after the
                ' "GetDataSet" prefix.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. For example, "@fldOrderID" becomes
                ' the clause "[fldOrderID] = @fldOrderID". A name must therefore match a real
                ' column, or the server rejects the query.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (lstWhereClauses.Count > 0) Then
                ' Clauses are combined with AND only. For example, "@fldOrderID" and
                ' "@fldOrderDetailsItemType" give " WHERE [fldOrderID] = @fldOrderID AND
                ' [fldOrderDetailsItemType] = @fldOrderDetailsItemType". Supplying the same name
                ' twice repeats the same condition.
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
            End If

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command, so the
                ' values, types and sizes set on them are what the server receives.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Combines the parameter-built WHERE clause with a validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort _
     (strOrderBy As String, scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) _
       As clsDsOrderDetails

        Try
            Const strSqlBase As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"
            ' The SQL is assembled in a fixed order: the base SELECT, then the optional WHERE,
            ' then ORDER BY. Changing that order would produce invalid SQL.
            Dim strSql As String = strSqlBase
            Dim lstWhereClauses As New Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' A parameter without a leading "@" aborts the whole call before any query is
                ' sent, even if the other parameters are valid.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter contributes exactly one equality clause. Its value is never
                ' inspected here, unlike the Like variants.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' ORDER BY is appended whether or not there are any WHERE clauses. With no parameters
            ' the result is "FROM [OrderDetails] ORDER BY ...".
            If (lstWhereClauses.Count > 0) Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
            End If
            ' The sort order is validated after the filter loop, so a missing "@" in a parameter
            ' name is reported before an invalid sort order.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Like GetDataSet with parameters, except that string-valued parameters are matched with LIKE,
    ''' so callers can pass patterns as values.
    ''' </summary>
    Friend Shared Function GetDataSetLike _
     (scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) _
      As clsDsOrderDetails

        Try
            Const strSqlBase As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"
            ' Starts from the unfiltered SELECT; conditions are appended only if parameters are
            ' supplied.
            Dim strSql As String = strSqlBase

            Dim lstWhereClauses As New Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' The operator depends on the runtime type of the value. A String gets LIKE;
                ' numbers, dates, DBNull and a value of Nothing all get "=", since TypeOf Nothing
                ' Is String is False.
                If (TypeOf (spParam.Value) Is String) Then
                    ' Characters such as % and _ inside the value act as SQL Server wildcards. For
                    ' example, @fldOrderDetailsItemNote set to "urgent%" matches notes that begin
                    ' with "urgent". A value without wildcards matches like an equality test.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values are compared exactly, the same way GetDataSet does.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClauses.Count > 0) Then
                ' LIKE and "=" clauses can be mixed in one query, and all of them must hold
                ' because they are joined with AND.
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
            End If

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' The pattern-matching filter of GetDataSetLike with a validated ORDER BY appended.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort _
     (strOrderBy As String, scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) _
      As clsDsOrderDetails

        Try
            Const strSqlBase As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"
            Dim strSql As String = strSqlBase

            Dim lstWhereClauses As New Generic.List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' The leading "@" check comes before the operator choice, so a bad name is
                ' rejected whatever its value type.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value switches this clause to LIKE. A value that has been
                ' converted to some other type is compared with "=".
                If (TypeOf (spParam.Value) Is String) Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClauses.Count > 0) Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
            End If
            ' The ORDER BY follows the WHERE clause. For example, ("fldOrderID DESC", conn,
            ' @fldProductCode = "AB%") yields "WHERE [fldProductCode] LIKE @fldProductCode ORDER
            ' BY fldOrderID DESC".
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' All caller parameters are bound, including those that produced LIKE clauses,
                ' since every clause refers to its parameter by name.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function


    ''' <summary>
    ''' Returns a clsDsOrderDetails object populated with a single record from the DB.
    ''' </summary>
    ''' <param name="scConnection">A connection to the DataBase to read from.</param>
    ''' <param name="lngfldOrderID">The primary key value of the record to retrieve.</param>
    ''' <param name="strfldProductCode">The primary key value of the record to retrieve.</param>
    ''' <returns>A clsDsOrderDetails object populated with a single records.</returns>
    Friend Shared Function GetDataSet _
     (scConnection As SqlConnection, _
      lngfldOrderID As Long, strfldProductCode As String) _
       As clsDsOrderDetails

        ' The same key lookup as GetDataTable, but the result is a dataset holding an
        ' "OrderDetails" table instead of a bare table.
        Try
            ' Because both key columns are fixed, the dataset's table has zero or one row,
            ' depending on whether the key exists.
            Const strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails] " & _
             "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    ' A missing key leaves the dataset's table empty; the method still returns a
                    ' dataset, never Nothing.
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' A single-key lookup with a sort order. The order is still validated, so an invalid string
    ''' fails even though at most one row comes back.
    ''' </summary>
    Friend Shared Function GetDataSetSort _
     (strOrderBy As String, scConnection As SqlConnection, _
      lngfldOrderID As Long, strfldProductCode As String) _
       As clsDsOrderDetails

        Try
            ' The sort text is concatenated after the key filter, so this has to be a Dim string.
            Dim strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails] " & _
             "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy)

            ' The command is disposed when the method returns, but the filled dataset it produced
            ' is returned intact.
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataSet: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsOrderDetails object populated with a single record from the DB.
    ''' </summary>
    ''' <param name="scConnection">A connection to the DataBase to read from.</param>
    ''' <param name="lngfldOrderID">The primary key value of the record to retrieve.</param>
    ''' <param name="strfldProductCode">The primary key value of the record to retrieve.</param>
    ''' <returns>A clsDsOrderDetails object populated with a single record.</returns>
    Friend Shared Function GetRecord _
     (scConnection As SqlConnection, _
      lngfldOrderID As Long, strfldProductCode As String) _
       As clsDsOrderDetails

        ' Returns the same result as the key-based GetDataSet; only the method label in error
        ' messages differs.
        Try
            ' Both key columns are bound, so the "single record" is guaranteed only as far as the
            ' key is unique in the table.
            Const strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails] " & _
             "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    ' If the key is not found, the "OrderDetails" table is empty. Callers must
                    ' check the row count before reading row 0.
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetRecord: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsOrderDetails object populated with a single record from the DB
    ''' based on the WHERE params.
    ''' </summary>
    ''' <param name="scConnection">A connection to the DataBase to read from.</param>
    ''' <returns>A clsDsOrderDetails object populated with a single record.</returns>
    Friend Shared Function GetRecord _
     (scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) _
       As clsDsOrderDetails

        ' Despite the method name, nothing limits the result to one row. Parameters that do not
        ' pin down the full key can return many rows, and no parameters at all return the whole
        ' table.
        Try
            Const strSqlBase As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"
            Dim strSql As String = strSqlBase
            Dim lstWhereClauses As New Generic.List(Of String)
            ' Each parameter becomes one "[column] = @name" clause, exactly as in GetDataSet with
            ' parameters.
            For Each spParam As SqlParameter In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name, so a misspelled name leads to a
                ' server error for an unknown column rather than an empty result.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (lstWhereClauses.Count > 0) Then
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
            End If

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Parameter values are bound here; only their names were written into the SQL
                ' text.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetRecord: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' The LIKE-matching counterpart of GetRecord. It is also not limited to a single row, and a
    ''' pattern value can match several.
    ''' </summary>
    Friend Shared Function GetRecordLike _
     (scConnection As SqlConnection, _
      ParamArray aspParams() As SqlParameter) _
       As clsDsOrderDetails

        Try
            Const strSqlBase As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"
            Dim strSql As String = strSqlBase

            Dim lstWhereClauses As New Generic.List(Of String)
            ' With no parameters the query has no WHERE and returns every row.
            For Each spParam As SqlParameter In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                ' The same rule as GetDataSetLike: String values give LIKE, and any other value,
                ' including Nothing, gives "=".
                If (TypeOf (spParam.Value) Is String) Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClauses.Count > 0) Then
                ' The clauses are joined with AND, so each added parameter narrows the result
                ' further.
                strSql &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
            End If

            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsOrderDetails()
                    adpToFill.Fill(dsToReturn, "OrderDetails")
                    Return dsToReturn
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetRecord: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Returns the first record of the table as a clsDrOrderDetails object, or Nothing.
    ''' </summary>
    ''' <param name="scConnection">A connection to the DataBase to read from.</param>
    ''' <param name="stTransaction">The transaction to read within.</param>
    ''' <returns>A clsDrOrderDetails object, or Nothing when the table is empty.</returns>
    Friend Shared Function GetDataRow _
     (scConnection As SqlConnection, stTransaction As SqlTransaction) _
      As clsDrOrderDetails

        ' This is declared outside the Try so that the return at the end of the method can hand
        ' back Nothing when no row was found.
        Dim drToReturn As clsDrOrderDetails = Nothing
        ' Unlike the other methods, the caller's transaction is used, so this read runs inside it
        ' and can see that transaction's uncommitted changes.
        Try
            ' There is no WHERE and no ORDER BY, so the whole table is read and "first" means
            ' whichever row the server returns first.
            Const strSql As String = _
             "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] " & _
             "FROM [OrderDetails]"

            ' SqlClient refuses to run a command on a connection that has a pending local
            ' transaction unless that transaction is passed in, so the transaction is given to the
            ' command here.
            Using cmdToExecute As New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As New SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtOrderDetails()
                        ' Every row is loaded into the temporary table even though only one is
                        ' kept.
                        adpToFill.Fill(dtToFill)
                        ' For an empty table drToReturn stays Nothing, which is the documented "no
                        ' record" result.
                        If (dtToFill.Rows.Count > 0) Then
                            ' The cast relies on clsDtOrderDetails producing clsDrOrderDetails
                            ' rows. If it fails, the InvalidCastException is wrapped like any
                            ' other error.
                            drToReturn = CType(dtToFill.Rows(0), clsDrOrderDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, which also skips the return below.
            Throw

        Catch exp As Exception
            Throw New System.ApplicationException("clsDbOrderDetails.GetDataRow: " & _
             "Error retrieving data from table ""OrderDetails"": " & _
             exp.Message, exp)

        End Try

        ' This is reached only if no exception was thrown; it returns either the first row or
        ' Nothing.
        Return drToReturn

    End Function

    ''' <summary>
    ''' Accepts a sort order only when it lists known columns of the table,
    ''' each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckOrderBy(strOrderBy As String) As String
        ' Only these thirteen names, which are the columns selected by every query above, are
        ' accepted as sort keys. The comparison ignores case.
        Dim astrColumns() As String = {"fldOrderID", "fldProductCode", "fldOrderDetailsUnitPrice", _
            "fldOrderDetailsQTYOrdered", "fldOrderDetailsQTYReceived", "fldOrderDetailsItemNote", _
            "fldOrderDetailsQTYWeightOrdered", "fldOrderDetailsQTYWeightReceived", "fldOrderDetailsQTY", _
            "fldOrderDetailsItemType", "fldOrderDetailsItemWeightBase", "fldOrderDetailsItemPicked", _
            "fldOrderDetailsItemTax"}
        ' A Nothing argument becomes an empty string, which splits into one empty part and is then
        ' rejected. A trailing comma in the list likewise yields an empty part and is rejected.
        For Each strPart As String In If(strOrderBy, String.Empty).Split(","c)
            ' Spaces and tabs separate the words, and empty entries are dropped. For example, "
            ' fldOrderID   DESC " yields the words "fldOrderID" and "DESC".
            Dim astrWords() As String = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' A part is valid with one word, or with two words if the second is ASC or DESC in any
            ' case. Zero words, or three words as in "fldOrderID DESC x", fail. Checking the
            ' length here comes before any access to astrWords(0), which keeps an empty part from
            ' causing an index error.
            Dim blnValid As Boolean = (astrWords.Length = 1 OrElse _
                (astrWords.Length = 2 AndAlso _
                 (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                  String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))))
            If blnValid Then
                ' Leading "[" and trailing "]" characters are stripped before matching, so
                ' "[fldProductCode]" and "fldProductCode" are both accepted.
                Dim strColumn As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
                ' The column must match one of the listed names exactly, apart from case. For
                ' example, "fldOrderIDX" or "fldOrderID+1" is rejected.
                blnValid = Array.Exists(astrColumns, _
                    Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            If Not blnValid Then
                ' The first invalid part stops validation for the whole list; the message shows
                ' the full string as the caller passed it.
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The caller's string is returned unchanged, with its own brackets, spacing and case, and
        ' goes into the ORDER BY as is. For example, "[fldProductCode] desc, fldOrderID" passes
        ' both parts and is returned exactly as given.
        Return strOrderBy
    End Function


#End Region

#End Region

End Class
