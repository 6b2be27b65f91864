Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "Methods - Public - Fill Like Sort"

	''' <summary>
	''' This function is similar to the Fill() methods, except that the TableAdapter "Like" records based
	''' on any string parameters.  Also, the caller controls the "ORDER BY" clause.
	''' </summary>
	''' <param name="dsDataSet">The DataSet in which the table should be filled</param>
	''' <param name="strOrderBy">Any "ORDER BY" clause; DO NOT include the "ORDER BY" key words
	''' example: "OrderDate DESC, DateCreated DESC"
	''' </param>
	''' <param name="scConnection">An open SQL connection</param>
	''' <param name="stTransaction">An existing SQL transaction within which this method should be executed</param>
	''' <param name="aspParams">An array of SqlParameter objects which specify the fields which should used
	''' as the fileter.  If null or absent, all records will be processed.</param>
	''' <remarks>
	''' String parameters will be matched against using the "LIKE" predicate.  All other tests will test using the
	''' "=" operator.
	''' </remarks>
	Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim arlWhereClauses As New Generic.List(Of String)

			strSql = _
			 "SELECT " & _
			 "[SpotlessID], " & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessOrderID], " & _
			 "[From_SpotlessBranchID], " & _
			 "[From_SupplierCustNo], " & _
			 "[From_MincomAxis], " & _
			 "[To_SpotlessSAPSupplierID], " & _
			 "[To_SpotlessSupplierID], " & _
			 "[To_MincomAxis], " & _
			 "[Sender_SpotlessBranchID], " & _
			 "[Sender_MincomAxisTPID], " & _
			 "[Sender_UserAgent], " & _
			 "[Created] " & _
			 "FROM [SpotlessProcessedOrders]"

			For Each oParam In aspParams
				' The name minus its '@' becomes the column name, so each parameter name must
				' match a column exactly. For example, "@OrderID" filters [OrderID].
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If
				If TypeOf oParam.Value Is String Then
					' Every String value is matched with LIKE, including values from the plain
					' Param factories. Without wildcards LIKE acts as equality, so
					' ParamPayloadID("A1") matches only "A1" unless the value itself holds
					' wildcard characters.
					arlWhereClauses.Add("[" & oParam.ParameterName.Trim("@") & "] LIKE " & oParam.ParameterName)
				Else
					arlWhereClauses.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
				End If
			Next

			If arlWhereClauses.Count > 0 Then
				' All filters must match. For example, PayloadID and OrderID parameters give
				' "WHERE [PayloadID] LIKE @PayloadID AND [OrderID] = @OrderID".
				strSql &= " WHERE " & Join(arlWhereClauses.ToArray, " AND ")
			End If

			' strOrderBy is appended verbatim.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
				' 15 seconds, half the SqlCommand default of 30. A longer query fails with a
				' timeout, which is wrapped below.
				cmdSql.CommandTimeout = 15
				' The parameters join this command's collection. SqlClient rejects a parameter
				' already held by another command's collection, so build fresh parameters for each
				' call rather than reusing them.
				cmdSql.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdSql)
					' Rows are added to the table of this name, which is created if absent. If the
					' table has a primary key, rows already present with the same key are
					' refreshed instead of duplicated.
					adpAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' Rethrown as-is so that a thread abort is not wrapped into an ApplicationException
			' like other errors.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is also copied
			' into the new one.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Methods - Public - Fill"

	''' <summary>
	''' Use the database connection and transaction provided in the parameters.  Fill the
	''' "SpotlessProcessedOrders" table in the provided DataSet with every record matching the
	''' specified SpotlessOrderID.
	''' </summary>
	''' <param name="dsDataSet">Typed or untyped DataSet to be filled with data</param>
	''' <param name="scConnection">An open SQL connection</param>
	''' <param name="stTransaction">An existing SQL transaction</param>
	''' <param name="guidSpotlessOrderID">The SpotlessOrderID of the record(s) to be retrieved</param>
	''' <remarks>When a unique identifier (primary key) is specified, at most one records can be returned.</remarks>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, guidSpotlessOrderID As Guid)
		Try
			Dim strSql As String

			strSql = _
			 "SELECT " & _
			 "[SpotlessID], " & _
			 "[PayloadID], " & _
			 "[OrderID], " & _
			 "[BuyerOrderID], " & _
			 "[SpotlessOrderID], " & _
			 "[From_SpotlessBranchID], " & _
			 "[From_SupplierCustNo], " & _
			 "[From_MincomAxis], " & _
			 "[To_SpotlessSAPSupplierID], " & _
			 "[To_SpotlessSupplierID], " & _
			 "[To_MincomAxis], " & _
			 "[Sender_SpotlessBranchID], " & _
			 "[Sender_MincomAxisTPID], " & _
			 "[Sender_UserAgent], " & _
			 "[Created] " & _
			 "FROM [SpotlessProcessedOrders] WHERE " & _
			 "[SpotlessOrderID] = @SpotlessOrderID"

			' The command must carry the caller's transaction. SqlClient refuses to run a command
			' on a connection with a pending local transaction unless that transaction is set on
			' it.
			Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				' AddWithValue infers the UniqueIdentifier type from the Guid.
				cmdSql.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
				Using adpAdapter As New SqlDataAdapter(cmdSql)
					adpAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
				End Using
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Methods - Public - Delete"

	''' <summary>
	''' Delete the record from the "SpotlessProcessedOrders" table having the specified
	''' unique identifier.
	''' </summary>
	''' <param name="guidSpotlessOrderID">The unique identifier of the record to be deleted.</param>
	''' <remarks>This method does not effect the typed DataSet.  Any corresponding records in the
	''' DataSet must be deleted separately.</remarks>
	Friend Shared Sub Delete(guidSpotlessOrderID As Guid)
		Try
			Dim strSql As String
			strSql = "DELETE FROM [SpotlessProcessedOrders] WHERE " & _
			 "[SpotlessOrderID] = @SpotlessOrderID"
			' Opens its own connection with no transaction. The delete therefore commits at once
			' and is independent of any transaction the caller holds.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdSql As New SqlCommand(strSql, scConnection)
					cmdSql.CommandTimeout = 15
					cmdSql.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
					cmdSql.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete all records matching the specified filter parameters.
	''' </summary>
	''' <param name="aspParams">An array of SqlParameter objects specifying the records to be deleted.</param>
	''' <remarks>This method does not effect the typed DataSet.  Any corresponding records in the
	''' DataSet must be deleted separately.</remarks>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim arlWhereClauses As New Generic.List(Of String)
			strSql = "DELETE FROM [SpotlessProcessedOrders]"
			' Opens its own connection with no transaction. The delete therefore commits at once
			' and is independent of any transaction the caller holds.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				' The connection is opened before the WHERE clause is built. If a name check
				' throws, Using still closes the connection.
				scConnection.Open()
				For Each oParam In aspParams
					If Not oParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
					End If
					' Every value is compared with "=". A value built by a LikeParam factory is
					' therefore matched literally, "%" and brackets included, and does not act as
					' a pattern here.
					arlWhereClauses.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
				Next
				' With no parameters no WHERE clause is added, and every row in the table is
				' deleted.
				If arlWhereClauses.Count > 0 Then
					strSql &= " WHERE " & Join(arlWhereClauses.ToArray, " AND ")
				End If
				Using cmdSql As New SqlCommand(strSql, scConnection)
					cmdSql.CommandTimeout = 15
					cmdSql.Parameters.AddRange(aspParams)
					cmdSql.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Within the provided database connection, delete the record from the "SpotlessProcessedOrders" table 
	''' having the specified unique identifier.
	''' </summary>
	''' <param name="scConnection">An open database connection within which this command should be executed.</param>
	''' <param name="guidSpotlessOrderID">The unique identifier of the record to be deleted.</param>
	''' <remarks>This method does not effect the typed DataSet.  Any corresponding records in the
	''' DataSet must be deleted separately.</remarks>
	Friend Shared Sub Delete(scConnection As SqlConnection, guidSpotlessOrderID As Guid)
		Try
			Dim strSql As String
			strSql = "DELETE FROM [SpotlessProcessedOrders] WHERE " & _
			 "[SpotlessOrderID] = @SpotlessOrderID"
			' The command carries no transaction, so the connection must not have a pending local
			' transaction. If it does, SqlClient refuses to execute the command.
			Using cmdSql As New SqlCommand(strSql, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Within the provided database connection, delete all records matching the specified filter parameters.
	''' </summary>
	''' <param name="scConnection">An open database connection within which this command should be executed.</param>
	''' <param name="aspParams">An array of SqlParameter objects specifying the records to be deleted.</param>
	''' <remarks>This method does not effect the typed DataSet.  Any corresponding records in the
	''' DataSet must be deleted separately.</remarks>
	Friend Shared Sub Delete(scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim arlWhereClauses As New Generic.List(Of String)
			strSql = "DELETE FROM [SpotlessProcessedOrders]"
			For Each oParam In aspParams
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If
				arlWhereClauses.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
			Next
			If arlWhereClauses.Count > 0 Then
				strSql &= " WHERE " & Join(arlWhereClauses.ToArray, " AND ")
			End If
			' The command carries no transaction, so the connection must not have a pending local
			' transaction. If it does, SqlClient refuses to execute the command.
			Using cmdSql As New SqlCommand(strSql, scConnection)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Within the specified database connection and transaction, delete the record from the 
	''' "SpotlessProcessedOrders" table having the specified unique identifier.
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">An existing SQL transaction within which this command should be executed.</param>
	''' <param name="guidSpotlessOrderID">The unique identifier of the record to be deleted.</param>
	''' <remarks>This method does not effect the typed DataSet.  Any corresponding records in the
	''' DataSet must be deleted separately.</remarks>
	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, guidSpotlessOrderID As Guid)
		Try
			Dim strSql As String
			strSql = "DELETE FROM [SpotlessProcessedOrders] WHERE " & _
			 "[SpotlessOrderID] = @SpotlessOrderID"
			Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Within the specified database connection and transaction, delete all records matching the specified filter parameters.
	''' </summary>
	''' <param name="scConnection">An open database connection</param>
	''' <param name="stTransaction">An existing SQL transaction within which this command should be executed.</param>
	''' <param name="aspParams">An array of SqlParameter objects specifying the records to be deleted.</param>
	''' <remarks>This method does not effect the typed DataSet.  Any corresponding records in the
	''' DataSet must be deleted separately.</remarks>
	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim arlWhereClauses As New Generic.List(Of String)
			strSql = "DELETE FROM [SpotlessProcessedOrders]"
			For Each oParam In aspParams
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If
				arlWhereClauses.Add("[" & oParam.ParameterName.Trim("@") & "] = " & oParam.ParameterName)
			Next
			If arlWhereClauses.Count > 0 Then
				strSql &= " WHERE " & Join(arlWhereClauses.ToArray, " AND ")
			End If
			Using cmdSql As New SqlCommand(strSql, scConnection, stTransaction)
				cmdSql.CommandTimeout = 15
				cmdSql.Parameters.AddRange(aspParams)
				cmdSql.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Delete: Error deleting data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Methods - Public - Lookup table data"

	''' <summary>
	''' Find and return a row in the provided data table using the filter defined by the
	''' specified parameters. 
	''' </summary>
	''' <param name="dtTable">A data table in which to find the row of interest.  Typically, this
	''' will be a populated table in a DataSet.</param>
	''' <param name="aspParams">An array of SqlParameter objects which declare the field names and
	''' values to serve as the filter.  This cannot be null or omitted.</param>
	''' <returns>The row if one was found, null if no match was found.</returns>
	Friend Shared Function LookupDataRowFromTable(dtTable As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders
		Dim arlWhereClauses As New Generic.List(Of String)
		Try
			For Each oParam In aspParams
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If
				' String is tested before IsNumeric because IsNumeric also accepts numeric text.
				' This way a value such as "123" stays a quoted text comparison rather than
				' becoming a number.
				If TypeOf oParam.Value Is String Then
					' Single quotes are doubled for the DataTable expression syntax, so O'Brien
					' becomes 'O''Brien'. Substring(1) strips only the leading '@', and the rest
					' is used unbracketed as the column name.
					arlWhereClauses.Add(oParam.ParameterName.Substring(1) & " = '" & CStr(oParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf oParam.Value Is Boolean Then
					' CBool concatenates as "True" or "False", which the expression parser accepts
					' as Boolean literals.
					arlWhereClauses.Add(oParam.ParameterName.Substring(1) & " = " & CBool(oParam.Value))
				ElseIf TypeOf oParam.Value Is DateTime Then
					arlWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, oParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", oParam.Value))
				ElseIf IsNumeric(oParam.Value) Then
					' The invariant culture keeps "." as the decimal separator the expression
					' parser expects. For example, 1234.5 is written "1234.5" whatever the thread
					' culture is.
					arlWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, oParam.ParameterName.Substring(1) & " = {0}", oParam.Value))
				ElseIf TypeOf oParam.Value Is Guid Then
					' The Guid is written as quoted text in its hyphenated form.
					arlWhereClauses.Add(oParam.ParameterName.Substring(1) & " = '" & oParam.Value.ToString & "'")
				Else
					' Any other type ends here, including the DBNull produced by the Param
					' factories for a null string. A null field therefore cannot be looked up this
					' way.
					Throw New ApplicationException("Cannot select by data type '" & oParam.Value.GetType.ToString & "' on field [" & oParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' With no parameters the filter is empty, and Select returns every row.
			Dim drFound() As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders = CType(dtTable.Select(Join(arlWhereClauses.ToArray, " AND ")), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders())
			If drFound Is Nothing OrElse drFound.Length = 0 Then
				Return Nothing
			Else
				' When several rows match, only the first one returned by Select is given back.
				' Without a sort argument, Select orders by primary key if the table has one.
				Return drFound(0)
			End If
		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.LookupDataRowFromTable: Error filtering data in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Find and return a table of records from the provided data table using the filter defined by the
	''' specified parameters. 
	''' </summary>
	''' <param name="dtTable">A data table in which to find the rows of interest.  Typically, this
	''' will be a populated table in a DataSet.</param>
	''' <param name="aspParams">An array of SqlParameter objects which declare the field names and
	''' values to serve as the filter.  This cannot be null or omitted.</param>
	''' <returns>A data table containing copies of the rows found.  The table will be empty if
	''' no matching rows were found.  The filter parameters must specify at least one field, otherwise
	''' all rows will be returned.</returns> 
	Friend Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders
		Dim arlWhereClauses As New Generic.List(Of String)
		Try
			' Same typed schema as the source table, so ImportRow maps every column by name.
			Dim dtResults As New clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDtSpotlessProcessedOrders

			For Each oParam In aspParams
				If Not oParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
				End If
				If TypeOf oParam.Value Is String Then
					arlWhereClauses.Add(oParam.ParameterName.Substring(1) & " = '" & CStr(oParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf oParam.Value Is Boolean Then
					arlWhereClauses.Add(oParam.ParameterName.Substring(1) & " = " & CBool(oParam.Value))
				ElseIf TypeOf oParam.Value Is DateTime Then
					arlWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, oParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", oParam.Value))
				ElseIf IsNumeric(oParam.Value) Then
					arlWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, oParam.ParameterName.Substring(1) & " = {0}", oParam.Value))
				ElseIf TypeOf oParam.Value Is Guid Then
					arlWhereClauses.Add(oParam.ParameterName.Substring(1) & " = '" & oParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & oParam.Value.GetType.ToString & "' on field [" & oParam.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim drFound() As clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders = CType(dtTable.Select(Join(arlWhereClauses.ToArray, " AND ")), clsRalbetoDbSpotlessProcessedOrders.clsRalbetoDrSpotlessProcessedOrders())

			If drFound IsNot Nothing Then
				For Each oRow In drFound
					' ImportRow copies the row with its values and RowState. Changes to the
					' returned rows therefore do not touch the source table.
					dtResults.ImportRow(oRow)
				Next
			End If

			Return dtResults

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.LookupDataTableFromTable: Error filtering data in table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "Methods - Friend - Parameter creation"

	''' <summary>
	''' Create a new SqlParameter for the "SpotlessID" field.
	''' </summary>
	Friend Shared Function ParamSpotlessID(intSpotlessID As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@SpotlessID", .SqlDbType = SqlDbType.Int, .Value = intSpotlessID}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "PayloadID" field.
	''' </summary>
	Friend Shared Function ParamPayloadID(strPayloadID As String) As SqlParameter
		' Nothing is not mapped to DBNull here, unlike in the NVarChar factories. PayloadID is
		' sent as VarChar.
		Return New SqlParameter With {.ParameterName = "@PayloadID", .SqlDbType = SqlDbType.VarChar, .Value = strPayloadID}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "PayloadID" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamPayloadID(strPayloadID As String) As SqlParameter
		' A literal '%' is bracketed so it is not a wildcard, and the value is wrapped for a
		' contains-match. For example, "10%" becomes "%10[%]%", which matches any PayloadID
		' containing "10%". A null argument throws from Replace.
		Return New SqlParameter With {.ParameterName = "@PayloadID", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strPayloadID) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "OrderID" field.
	''' </summary>
	Friend Shared Function ParamOrderID(intOrderID As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@OrderID", .SqlDbType = SqlDbType.Int, .Value = intOrderID}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "BuyerOrderID" field.
	''' </summary>
	Friend Shared Function ParamBuyerOrderID(strBuyerOrderID As String) As SqlParameter
		' Nothing is not mapped to DBNull here, unlike in the NVarChar factories. BuyerOrderID is
		' sent as VarChar.
		Return New SqlParameter With {.ParameterName = "@BuyerOrderID", .SqlDbType = SqlDbType.VarChar, .Value = strBuyerOrderID}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "BuyerOrderID" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamBuyerOrderID(strBuyerOrderID As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@BuyerOrderID", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strBuyerOrderID) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "SpotlessOrderID" field.
	''' </summary>
	Friend Shared Function ParamSpotlessOrderID(guidSpotlessOrderID As Guid) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@SpotlessOrderID", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidSpotlessOrderID}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "From_SpotlessBranchID" field.
	''' </summary>
	Friend Shared Function ParamFrom_SpotlessBranchID(strFrom_SpotlessBranchID As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@From_SpotlessBranchID"
		oParam.SqlDbType = SqlDbType.NVarChar
		' Nothing becomes DBNull.Value because a parameter whose Value is Nothing is not sent at
		' all, while DBNull sends SQL NULL. In FillLikeSort such a parameter is compared with "=",
		' not LIKE, since DBNull is not a String.
		If strFrom_SpotlessBranchID Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strFrom_SpotlessBranchID
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "From_SpotlessBranchID" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamFrom_SpotlessBranchID(strFrom_SpotlessBranchID As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@From_SpotlessBranchID", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strFrom_SpotlessBranchID) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "From_SupplierCustNo" field.
	''' </summary>
	Friend Shared Function ParamFrom_SupplierCustNo(strFrom_SupplierCustNo As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@From_SupplierCustNo"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strFrom_SupplierCustNo Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strFrom_SupplierCustNo
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "From_SupplierCustNo" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamFrom_SupplierCustNo(strFrom_SupplierCustNo As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@From_SupplierCustNo", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strFrom_SupplierCustNo) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "From_MincomAxis" field.
	''' </summary>
	Friend Shared Function ParamFrom_MincomAxis(strFrom_MincomAxis As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@From_MincomAxis"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strFrom_MincomAxis Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strFrom_MincomAxis
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "From_MincomAxis" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamFrom_MincomAxis(strFrom_MincomAxis As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@From_MincomAxis", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strFrom_MincomAxis) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "To_SpotlessSAPSupplierID" field.
	''' </summary>
	Friend Shared Function ParamTo_SpotlessSAPSupplierID(strTo_SpotlessSAPSupplierID As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@To_SpotlessSAPSupplierID"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strTo_SpotlessSAPSupplierID Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strTo_SpotlessSAPSupplierID
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "To_SpotlessSAPSupplierID" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamTo_SpotlessSAPSupplierID(strTo_SpotlessSAPSupplierID As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@To_SpotlessSAPSupplierID", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTo_SpotlessSAPSupplierID) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "To_SpotlessSupplierID" field.
	''' </summary>
	Friend Shared Function ParamTo_SpotlessSupplierID(strTo_SpotlessSupplierID As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@To_SpotlessSupplierID"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strTo_SpotlessSupplierID Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strTo_SpotlessSupplierID
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "To_SpotlessSupplierID" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamTo_SpotlessSupplierID(strTo_SpotlessSupplierID As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@To_SpotlessSupplierID", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTo_SpotlessSupplierID) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "To_MincomAxis" field.
	''' </summary>
	Friend Shared Function ParamTo_MincomAxis(strTo_MincomAxis As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@To_MincomAxis"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strTo_MincomAxis Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strTo_MincomAxis
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "To_MincomAxis" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamTo_MincomAxis(strTo_MincomAxis As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@To_MincomAxis", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strTo_MincomAxis) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "Sender_SpotlessBranchID" field.
	''' </summary>
	Friend Shared Function ParamSender_SpotlessBranchID(strSender_SpotlessBranchID As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@Sender_SpotlessBranchID"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strSender_SpotlessBranchID Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strSender_SpotlessBranchID
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "Sender_SpotlessBranchID" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamSender_SpotlessBranchID(strSender_SpotlessBranchID As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@Sender_SpotlessBranchID", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strSender_SpotlessBranchID) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "Sender_MincomAxisTPID" field.
	''' </summary>
	Friend Shared Function ParamSender_MincomAxisTPID(strSender_MincomAxisTPID As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@Sender_MincomAxisTPID"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strSender_MincomAxisTPID Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strSender_MincomAxisTPID
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "Sender_MincomAxisTPID" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamSender_MincomAxisTPID(strSender_MincomAxisTPID As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@Sender_MincomAxisTPID", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strSender_MincomAxisTPID) & "%"}
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "Sender_UserAgent" field.
	''' </summary>
	Friend Shared Function ParamSender_UserAgent(strSender_UserAgent As String) As SqlParameter
		Dim oParam As New SqlParameter
		oParam.ParameterName = "@Sender_UserAgent"
		oParam.SqlDbType = SqlDbType.NVarChar
		If strSender_UserAgent Is Nothing Then
			oParam.Value = DBNull.Value
		Else
			oParam.Value = strSender_UserAgent
		End If
		Return oParam
	End Function

	''' <summary>
	''' Create a new SqlParameter for the "Sender_UserAgent" field.  The value will be formated
	''' to be suitable for use in a "LIKE" predicate.
	''' </summary>
	Friend Shared Function LikeParamSender_UserAgent(strSender_UserAgent As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@Sender_UserAgent", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strSender_UserAgent) & "%"}
	End Function

#End Region

End Class
