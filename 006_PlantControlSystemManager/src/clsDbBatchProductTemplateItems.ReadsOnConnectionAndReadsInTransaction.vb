Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

    ''' <summary>
    '''	<para>Fills a <see cref="clsDtBatchProductTemplateItems">clsDtBatchProductTemplateItems</see>
    '''	with values from a database record.</para>
    '''	</summary>
    '''	<returns>A filled <see cref="clsDtBatchProductTemplateItems">clsDtBatchProductTemplateItems</see></returns>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="lngfldBatchProductTemplateID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    '''	<param name="lngfldBatchProductTemplateDetailsID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductTemplateID As Long _
, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDtBatchProductTemplateItems

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the general Catch below wraps like any other failure.
                cmdTemp.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so both keys are sent
                ' as bigint parameters and are never written into the SQL text.
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim datTemp As New clsDtBatchProductTemplateItems
                    ' Fill opens the connection if it is closed and closes it again afterwards. A
                    ' connection that was already open is left open, so the caller owns its state.
                    daTemp.Fill(datTemp)
                    ' datTemp is not in a Using block, so it outlives the adapter and command that
                    ' are disposed on the way out. Returning from inside the Using blocks still
                    ' runs their Dispose calls.
                    Return datTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' This is rethrown as is, ahead of the general Catch, so an aborting thread surfaces
            ' as the abort itself and not as an ApplicationException.
            Throw
        Catch Ex As Exception
            ' The original exception is kept as InnerException. Callers that need the SqlException
            ' details, such as error number or timeout, must read them from there.
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A filled <see cref="clsDtBatchProductTemplateItems">clsDtBatchProductTemplateItems</see></returns>
    '''	<param name="strOrderBy">A <see cref="String">String</see> containing the fields the
    '''	result should be sorted by. This string should contain the fields seperated by spaces and commas. 
    '''	This string shouldn't contain ORDER BY. Eg. passing the following value in the strOrderBy 
    '''	parameter:  myfield1, myfield2 DESC  would return the rows sorted first by myfield1 in ascending 
    '''	order and then by myfield2 in descending order.</param>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="lngfldBatchProductTemplateID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    '''	<param name="lngfldBatchProductTemplateDetailsID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductTemplateID As Long _
, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDtBatchProductTemplateItems

        Try

            ' strOrderBy is checked by CheckOrderByClause before it is appended. It is inserted as
            ' raw SQL text, because ORDER BY columns cannot be passed as parameters.
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim datTemp As New clsDtBatchProductTemplateItems
                    daTemp.Fill(datTemp)
                    Return datTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<summary>Returns a <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see>
    '''	</summary>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsBatchProductTemplateItems

        Try

            ' There is no WHERE clause here, so every row of BatchProductTemplateItems is loaded
            ' into memory.
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    ' The source table name maps the result onto the typed dataset's table of the
                    ' same name, rather than onto a new table named "Table".
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="strOrderBy">A <see cref="String">String</see> containing the fields the
    '''	result should be sorted by. This string should contain the fields seperated by spaces and commas. 
    '''	This string shouldn't contain ORDER BY. Eg. passing the following value in the strOrderBy 
    '''	parameter: "myfield1, myfield2 DESC" would return the rows sorted first by myfield1 in ascending 
    '''	order and then by myfield2 in descending order.</param>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsBatchProductTemplateItems

        Try

            ' The sort text is validated first. If it is rejected, the ApplicationException raised
            ' in CheckOrderByClause is itself wrapped by the general Catch below.
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<summary>Returns a <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see>
    '''	</summary>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> containing the values to match in the 
    '''	database.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplateItems
        Dim spParam As SqlClient.SqlParameter
        Dim strWhere As New Collections.Generic.List(Of String)

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each spParam In aspParams
                ' This check sits inside the Try, so a bad name reaches the caller wrapped in the
                ' generic "Error retrieving data" ApplicationException, with this message as the
                ' inner one.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the parameter name with '@' trimmed from both ends.
                ' For example, "@fldProductCode" gives "[fldProductCode] = @fldProductCode". A
                ' name that matches no column fails on the server, not here.
                strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName))
            Next
            ' With no parameters, no WHERE is added and the whole table is returned. Two
            ' parameters are joined with AND, so a row must match both.
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                ' The caller's SqlParameter instances are attached to this command. A SqlParameter
                ' can belong to only one parameter collection at a time.
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="strOrderBy">A <see cref="String">String</see> containing the fields the
    '''	result should be sorted by. This string should contain the fields seperated by spaces and commas. 
    '''	This string shouldn't contain ORDER BY. Eg. passing the following value in the strOrderBy 
    '''	parameter: "myfield1, myfield2 DESC" would return the rows sorted first by myfield1 in ascending 
    '''	order and then by myfield2 in descending order.</param>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> containing the values to match in the 
    '''	database.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplateItems
        Dim spParam As SqlClient.SqlParameter
        Dim strWhere As New Collections.Generic.List(Of String)

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName))
            Next
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            ' ORDER BY is appended after the optional WHERE, because SQL requires that order.
            ' Appending it before the filter loop would produce invalid SQL whenever parameters
            ' are given.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> containing the values to match in the 
    '''	database.</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplateItems
        Dim spParam As SqlClient.SqlParameter
        Dim strWhere As New Collections.Generic.List(Of String)

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values are compared with LIKE, so the caller supplies any '%' or '_'
                ' wildcards inside the value. For example, "AB%" matches every product code
                ' starting with AB. Without wildcards, LIKE acts much like equality.
                If TypeOf (spParam.Value) Is String Then
                    strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName))
                Else
                    ' Non-string values such as Long or Decimal use '='. A DBNull value also lands
                    ' here, and under the default ANSI_NULLS setting a comparison with NULL
                    ' matches no rows.
                    strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName))
                End If
            Next
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="strOrderBy">A <see cref="String">String</see> containing the fields the
    '''	result should be sorted by. This string should contain the fields seperated by spaces and commas. 
    '''	This string shouldn't contain ORDER BY. Eg. passing the following value in the strOrderBy 
    '''	parameter: "myfield1, myfield2 DESC" would return the rows sorted first by myfield1 in ascending 
    '''	order and then by myfield2 in descending order.</param>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> containing the values to match in the 
    '''	database.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplateItems
        Dim spParam As SqlClient.SqlParameter
        Dim strWhere As New Collections.Generic.List(Of String)

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    ' The rule is the same as in GetDataSetLike: strings use LIKE with
                    ' caller-supplied wildcards, and all other values use '='.
                    strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName))
                Else
                    strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName))
                End If
            Next
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="lngfldBatchProductTemplateID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    '''	<param name="lngfldBatchProductTemplateDetailsID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductTemplateID As Long _
, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems

        Try

            ' Both key columns are matched, so the result holds the rows for one template and
            ' details pair. It is zero rows when the pair does not exist.
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="strOrderBy">A <see cref="String">String</see> containing the fields the
    '''	result should be sorted by. This string should contain the fields seperated by spaces and commas. 
    '''	This string shouldn't contain ORDER BY. Eg. passing the following value in the strOrderBy 
    '''	parameter:  myfield1, myfield2 DESC  would return the rows sorted first by myfield1 in ascending 
    '''	order and then by myfield2 in descending order.</param>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="lngfldBatchProductTemplateID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    '''	<param name="lngfldBatchProductTemplateDetailsID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductTemplateID As Long _
, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID ORDER BY " & CheckOrderByClause(strOrderBy)
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="lngfldBatchProductTemplateID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    '''	<param name="lngfldBatchProductTemplateDetailsID">A <see cref="Long">Long</see> containing the record 
    '''	value to match.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductTemplateID As Long _
, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems

        Try

            ' Despite the method name, the result is a dataset with every row matching both keys.
            ' No TOP or single-row limit is applied, and an unknown key pair gives an empty table.
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> containing the values to match in the 
    '''	database.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplateItems
        Dim spParam As SqlClient.SqlParameter
        Dim strWhere As New Collections.Generic.List(Of String)

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The filter is built the same way as in GetDataSet with parameters: one "[column]
                ' = @name" term per parameter, joined with AND.
                strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName))
            Next
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    '''	<returns>A <see cref="clsDsBatchProductTemplateItems">clsDsBatchProductTemplateItems</see></returns>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> to the 
    '''	database.</param>
    '''	<param name="aspParams">An array of <see cref="SqlClient.SqlParameter">SqlParameter</see> containing the values to match in the 
    '''	database.</param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplateItems
        Dim spParam As SqlClient.SqlParameter
        Dim strWhere As New Collections.Generic.List(Of String)

        Try

            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataSetLike, a string value becomes a LIKE term and any other value an
                ' '=' term.
                If TypeOf (spParam.Value) Is String Then
                    strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName))
                Else
                    strWhere.Add(("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName))
                End If
            Next
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 30
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Dim dstTemp As New clsDsBatchProductTemplateItems
                    daTemp.Fill(dstTemp, "BatchProductTemplateItems")
                    Return dstTemp
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function


    '''	<summary>Returns the first <see cref="clsDrBatchProductTemplateItems">clsDrBatchProductTemplateItems</see>
    '''	found in the database row after applying the filter from the where clause.<para></para>
    '''<para>This method gives you access to all (editable or not) columns in 
    '''the table.This method can only be used within a transaction.</para></summary>
    '''	<remarks>To update the row, you must change the editable values and create 
    '''	an instance of <see cref="clsDbBatchProductTemplateItems">clsDbBatchProductTemplateItems</see>
    '''	then call the Update method.</remarks>
    '''	<param name="scConnection">A <see cref="SqlClient.SqlConnection">SqlConnection</see> that indicates the 
    '''	database to connect to.</param>
    '''	<param name="stTransaction">A <see cref="SqlClient.SqlTransaction">SqlTransaction</see> object. The 
    '''	<see cref="SqlClient.SqlCommand">SqlCommand</see> object executed in this method, will be bound to this 
    '''	SqlTransaction.</param>
    '''	<returns>A <see cref="clsDrBatchProductTemplateItems">clsDrBatchProductTemplateItems</see> object.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrBatchProductTemplateItems
        Dim drData As clsDrBatchProductTemplateItems = Nothing
        Try

            ' No WHERE or ORDER BY is used, so "first" is whichever row the server returns first.
            ' That row is not fixed between calls.
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            ' The transaction must be passed to the command. SqlClient refuses to run a command
            ' without it on a connection that has a pending local transaction.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    Using datTemp As New clsDtBatchProductTemplateItems
                        daTemp.Fill(datTemp)
                        ' On an empty table the result stays Nothing, so callers must test for
                        ' Nothing before reading any column.
                        If datTemp.Rows.Count > 0 Then
                            ' The returned row still belongs to datTemp. Its values can be changed
                            ' and passed on for an update, as the remarks above describe.
                            drData = CType(datTemp.Rows(0), clsDrBatchProductTemplateItems)
                        End If
                        Return drData
                    End Using
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving " & _
"data from table ""BatchProductTemplateItems"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>Accepts only a list of column names, each optionally followed by ASC or DESC.</summary>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' This accepts one or more comma-separated names, each optionally two-part (a.b) and
        ' optionally followed by ASC or DESC, in any letter case. Bracketed names may contain
        ' spaces but not ']'. For example, "fldProductCode, [fldBatchProductTemplateWeight] DESC"
        ' passes. So does "2 DESC", since \w+ also matches digits and SQL Server treats that as
        ' the second selected column. Semicolons, quotes, parentheses and comment markers never
        ' match. An empty or blank string fails, because at least one name is required.
        Const strPattern As String = "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?)*\s*$"
        ' Only a non-Nothing string is tested against the pattern. Nothing skips the check and
        ' leaves the rows unsorted.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text is returned unchanged, with no quoting or case change, and is concatenated
        ' straight after "ORDER BY ".
        Return OrderByTerm(strOrderBy)
    End Function

End Class
