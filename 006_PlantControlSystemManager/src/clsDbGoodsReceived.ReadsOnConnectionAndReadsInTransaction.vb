' Reads rows of the GoodsReceived table into typed containers: the DataSet methods run on a plain
' connection, and the DataRow and DataTable methods run inside a caller-supplied transaction. Each
' method starts from the same seven-column SELECT. It may add a WHERE clause built from parameter
' names and an ORDER BY passed through CheckOrderBy, then fills the result with an SqlDataAdapter.
' The "Like" variants compare string values with LIKE instead of "=". Every method rethrows thread
' aborts unchanged and wraps any other failure in an ApplicationException that keeps the original
' as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceived

#Region "Public Shared Methods"

    ' Reject ORDER BY text that could end or comment out the statement.

    ' SELECT a list of records returning them in a typed DataSet.

    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived

        ' Every failure inside this block is wrapped by the general catch at the end, including
        ' the ApplicationException thrown by the parameter-name check.
        Try

            ' Build SQL
            Dim lstrSQL As String
            Dim lspParam As SqlParameter
            ' Holds one condition per supplied parameter. They are joined with AND, so a row is
            ' returned only when it meets every condition.
            Dim lstrWhere As New List(Of String)
            ' Each method in this class repeats this exact column list, so a schema change means
            ' editing every SELECT string.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"
            For Each lspParam In aspParams
                ' A parameter name serves as both the SQL variable and the column name. Rejecting
                ' a name without "@" stops the call before any SQL is sent.
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' For example, "@fldOperatorCode" becomes "[fldOperatorCode] = @fldOperatorCode".
                ' Trim strips "@" from both ends of the name. Only the value is sent as a
                ' parameter; the name itself goes into the SQL text, so it must be a real column
                ' of GoodsReceived.
                lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)

            Next lspParam
            ' With no parameters the list stays empty, no WHERE is added, and every row of the
            ' table is returned.
            If lstrWhere.Count > 0 Then
                ' Two parameters, "@fldOperatorCode" and "@fldGoodsReceivedProcessed", give "
                ' WHERE [fldOperatorCode] = @fldOperatorCode AND [fldGoodsReceivedProcessed] =
                ' @fldGoodsReceivedProcessed".
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended last. The sort text is
            ' pasted into the statement rather than sent as a parameter, which is why it passes
            ' through CheckOrderBy first.
            lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                ' The timeout is in seconds. A longer query raises a SqlException, which the
                ' general catch below wraps.
                lsqlCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command. AddRange throws
                ' if a parameter already belongs to another command's collection, so each call
                ' needs parameters not owned by another command.
                lsqlCommand.Parameters.AddRange(aspParams)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    ' The typed dataset is created here and returned only when Fill completes. On
                    ' any error the function exits by throwing, so a caller never receives a
                    ' partly filled result.
                    GetDataSetSort = New clsDsGoodsReceived()
                    ' Fill opens the connection if it is closed and closes it again afterwards, so
                    ' either state is accepted. Rows go into the dataset table named
                    ' "GoodsReceived". No transaction is attached, so the connection must not have
                    ' a pending local transaction.
                    lsqldaDataAdapter.Fill(GetDataSetSort, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are instead of being wrapped. This catch has to
            ' stay ahead of the Exception catch to take effect.
            Throw
        Catch leExcept As Exception
            ' The message adds the table name to the inner message, and the original exception
            ' stays available as InnerException.
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' SELECT a list of records returning them in a typed DataSet.

    Friend Shared Function GetDataSetLike( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived

        ' Builds the same query as GetDataSetSort except for the LIKE rule below and the lack of
        ' an ORDER BY, so rows come back in whatever order the server returns them.
        Try

            ' Build SQL
            Dim lstrSQL As String
            Dim lspParam As SqlParameter
            Dim lstrWhere As New List(Of String)
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' The decision depends on the value's runtime type. Only String values use LIKE,
                ' and the caller supplies any wildcards: "ACME%" on
                ' "@fldGoodsReceivedSupplierName" matches every supplier name starting with ACME.
                ' A string without "%" or "_" acts much like an equality test.
                If TypeOf lspParam.Value Is String Then
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    ' Numbers, dates, booleans and DBNull values are not String, so they get "=".
                    ' An "= NULL" comparison matches no rows under the server's default null
                    ' handling.
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next lspParam
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddRange(aspParams)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetDataSetLike = New clsDsGoodsReceived()
                    lsqldaDataAdapter.Fill(GetDataSetLike, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' SELECT a list of records returning them in a typed DataSet.

    Friend Shared Function GetDataSetLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived

        ' Combines the LIKE and "=" conditions of GetDataSetLike with the trailing ORDER BY of
        ' GetDataSetSort.
        Try

            ' Build SQL
            Dim lstrSQL As String
            Dim lspParam As SqlParameter
            Dim lstrWhere As New List(Of String)
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' Uses the same runtime-type switch as GetDataSetLike, so a string value holding a
                ' number is still compared with LIKE.
                If TypeOf lspParam.Value Is String Then
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next lspParam
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' The sort clause is appended after the optional WHERE text, in the same position as
            ' in GetDataSetSort.
            lstrSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddRange(aspParams)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetDataSetLikeSort = New clsDsGoodsReceived()
                    lsqldaDataAdapter.Fill(GetDataSetLikeSort, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' SELECT a list of records returning them in a typed DataSet.

    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection, _
     ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived

        Try

            ' Build SQL
            Dim lstrSQL As String
            ' The key filter is fixed in the SQL text and only the ID value is sent as a
            ' parameter. An unknown ID gives an empty GoodsReceived table, not an error.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                lsqlCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET Long, which produces a bigint
                ' parameter.
                lsqlCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetDataSet = New clsDsGoodsReceived()
                    lsqldaDataAdapter.Fill(GetDataSet, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' SELECT a list of records returning them in a typed DataSet.

    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived

        Try

            ' Build SQL
            Dim lstrSQL As String
            ' The ORDER BY here sorts only the rows that have the given ID. CheckOrderBy's result
            ' is added straight after the WHERE clause.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID ORDER BY " & CheckOrderBy(strOrderBy)

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetDataSetSort = New clsDsGoodsReceived()
                    lsqldaDataAdapter.Fill(GetDataSetSort, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' SELECT a single record returning it in a typed DataSet.

    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, _
     ByVal lngfldGoodsReceivedID As Long) As clsDsGoodsReceived

        Try

            ' Build SQL
            Dim lstrSQL As String
            ' Runs the same query as the ID overload of GetDataSet. The caller has to read the
            ' dataset's GoodsReceived table to reach the row, and that table is empty when the ID
            ' is absent.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetRecord = New clsDsGoodsReceived()
                    lsqldaDataAdapter.Fill(GetRecord, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' SELECT a single record returning it in a typed DataSet.

    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived

        Try

            ' Build SQL
            Dim lstrSQL As String
            Dim lspParam As SqlParameter
            Dim lstrWhere As New List(Of String)
            ' No row limit is applied, so every row matching all the equality conditions is
            ' filled. With no parameters, that is the whole table.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next lspParam
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddRange(aspParams)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetRecord = New clsDsGoodsReceived()
                    lsqldaDataAdapter.Fill(GetRecord, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' SELECT a single record returning it in a typed DataSet.

    Friend Shared Function GetRecordLike( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived

        Try

            ' Build SQL
            Dim lstrSQL As String
            Dim lspParam As SqlParameter
            Dim lstrWhere As New List(Of String)
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' A string value with wildcards can match many rows, and all of them are filled
                ' into the returned dataset.
                If TypeOf lspParam.Value Is String Then
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next lspParam
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddRange(aspParams)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetRecordLike = New clsDsGoodsReceived()
                    lsqldaDataAdapter.Fill(GetRecordLike, "GoodsReceived")
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetRecord: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' Return a data row.

    Friend Shared Function GetDataRow(
     ByVal scConnection As SqlConnection,
     ByVal stTransaction As SqlTransaction) As clsDrGoodsReceived

        ' Starting with Nothing makes the function return Nothing when the query produces no rows.
        ' Errors still throw instead of returning Nothing.
        GetDataRow = Nothing
        Try

            ' Build SQL
            Dim lstrSQL As String
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                lsqlCommand.CommandTimeout = 30
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    ' A new typed table is created for each call and filled directly, with no
                    ' dataset around it.
                    Using ltblDataTable As New clsDtGoodsReceived()
                        lsqldaDataAdapter.Fill(ltblDataTable)
                        If ltblDataTable.Rows.Count > 0 Then
                            ' Rows(0) is the first row the server sends. This query has no WHERE
                            ' or ORDER BY, so which record that is depends on the server's plan.
                            GetDataRow = ltblDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' Return a data row.

    Friend Shared Function GetDataRow(
     ByVal scConnection As SqlConnection,
     ByVal stTransaction As SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsReceived

        GetDataRow = Nothing
        Try

            ' Build SQL
            Dim lstrSQL As String
            Dim lspParam As SqlParameter
            Dim lstrWhere As New List(Of String)
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"
            ' Applies the same name-to-column rule as the dataset methods, using equality only.
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
            Next lspParam
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                lsqlCommand.CommandTimeout = 30
                ' The parameters join this transactional command, so they too must not belong to
                ' another command's collection.
                lsqlCommand.Parameters.AddRange(aspParams)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    Using ltblDataTable As New clsDtGoodsReceived()
                        lsqldaDataAdapter.Fill(ltblDataTable)
                        If ltblDataTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned and any further matches are
                            ' discarded. No order is imposed, so with several matches the server
                            ' decides which row comes back.
                            GetDataRow = ltblDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' Return a data row.

    Friend Shared Function GetDataRowLike(
     ByVal scConnection As SqlConnection,
     ByVal stTransaction As SqlTransaction,
     ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsReceived

        GetDataRowLike = Nothing
        Try

            ' Build SQL
            Dim lstrSQL As String
            Dim lspParam As SqlParameter
            Dim lstrWhere As New List(Of String)
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"
            For Each lspParam In aspParams
                If Not lspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                End If
                ' String values use LIKE with caller-supplied wildcards and other values use "=",
                ' as in GetDataSetLike.
                If TypeOf lspParam.Value Is String Then
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] LIKE " & lspParam.ParameterName)
                Else
                    lstrWhere.Add("[" & lspParam.ParameterName.Trim("@"c) & "] = " & lspParam.ParameterName)
                End If
            Next lspParam
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddRange(aspParams)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    Using ltblDataTable As New clsDtGoodsReceived()
                        lsqldaDataAdapter.Fill(ltblDataTable)
                        If ltblDataTable.Rows.Count > 0 Then
                            ' With a wildcard value many rows can match, and only the first one
                            ' the server sends is returned.
                            GetDataRowLike = ltblDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' Return a data row.

    Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal lngfldGoodsReceivedID As Long) As clsDrGoodsReceived

        GetDataRow = Nothing
        Try

            ' Build SQL
            Dim lstrSQL As String
            ' The ID filter is fixed in the text. Because the command runs inside the transaction,
            ' a row inserted there but not yet committed can be found.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                lsqlCommand.CommandTimeout = 30
                lsqlCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    Using ltblDataTable As New clsDtGoodsReceived()
                        lsqldaDataAdapter.Fill(ltblDataTable)
                        If ltblDataTable.Rows.Count > 0 Then
                            ' Returning Nothing means no row with that ID is visible within the
                            ' transaction.
                            GetDataRow = ltblDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' Return a data table.

    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) As clsDtGoodsReceived

        Try

            ' Build SQL
            Dim lstrSQL As String
            ' No filter is applied, so the returned table holds every row visible to the
            ' transaction.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                lsqlCommand.CommandTimeout = 30
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    ' The table is created here and handed back to the caller; it sits outside a
                    ' Using block, unlike the tables in the DataRow methods.
                    GetDataTable = New clsDtGoodsReceived()
                    lsqldaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

    ' Return a data table

    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) As clsDtGoodsReceived

        Try

            ' Build SQL
            Dim lstrSQL As String
            ' The sort clause follows the table name directly because this method applies no
            ' WHERE.
            lstrSQL = "SELECT [fldGoodsReceivedID], [fldGoodsReceivedDate], [fldOperatorCode], [fldGoodsReceivedNote], [fldGoodsReceivedSupplierName], [fldGoodsReceivedOrderNo], [fldGoodsReceivedProcessed] FROM [GoodsReceived] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Populate typed dataset
            Using lsqlCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                lsqlCommand.CommandTimeout = 30
                Using lsqldaDataAdapter As New SqlDataAdapter(lsqlCommand)
                    GetDataTableSort = New clsDtGoodsReceived()
                    ' Rows are added to the typed table in the order set by CheckOrderBy's
                    ' returned clause.
                    lsqldaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch leExcept As System.Threading.ThreadAbortException
            Throw
        Catch leExcept As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & leExcept.Message, leExcept)
        End Try

    End Function

#End Region

End Class
