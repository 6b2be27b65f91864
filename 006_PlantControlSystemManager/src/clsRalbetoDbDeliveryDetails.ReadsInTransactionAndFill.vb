Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

#Region " Shared Methods "

	''' <summary>
	''' Creates a DataTable and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <returns>
	''' Returns a strongly-typed DataTable filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtDeliveryDetails
		' Each parameter both filters and names its column: a String value becomes a LIKE match,
		' any other value an exact match, and all conditions are joined with AND.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			' Passing Nothing for the array, or a Nothing element, raises a NullReferenceException
			' here, which the outer Catch wraps as an ApplicationException.
			For Each aspParam In aspParams
				' The parameter name without its '@' becomes the column name, so it must match a
				' DeliveryDetails column exactly. Trim strips '@' from both ends of the name.
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					' This throws inside the Try, so the caller receives it wrapped with the
					' method prefix from the Catch below rather than as this bare message.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf (TypeOf aspParam.Value Is System.String) Then
					' The caller supplies the wildcards in the value: "North%" matches text
					' starting with North, while a value with no % or _ matches only that text.
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					' DBNull.Value is not a String, so it also lands here as '= @Name', which
					' matches no row while ANSI_NULLS is on.
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			' With no parameters the WHERE clause is left off and every row is returned. Example:
			' @OrderID = 7 and @DeliveryInstructions = "Gate%" give "WHERE [OrderID] = @OrderID
			' AND [DeliveryInstructions] LIKE @DeliveryInstructions".
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' Runs on the caller's connection and transaction. stTransaction must belong to
			' scConnection, and SqlClient rejects the command if the connection has a pending
			' transaction that is not passed here.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' Fifteen seconds, half the SqlCommand default of 30. A slower query ends in a
				' timeout that reaches the caller wrapped as an ApplicationException.
				cmdToExecute.CommandTimeout = 15
				' The caller's SqlParameter objects are attached as they are. A parameter that
				' already belongs to another command's collection is rejected, so each call needs
				' its own parameter instances.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					' No matching rows gives an empty table, not Nothing.
					GetDataTableLike = New clsRalbetoDtDeliveryDetails()
					daToFill.Fill(GetDataTableLike)
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not disguised as a data error inside an
			' ApplicationException.
			Throw
		Catch excError As Exception
			' Every other failure, including the parameter-name check, is wrapped here. The
			' original exception is kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataTable and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <returns>
	''' Returns a strongly-typed DataTable filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtDeliveryDetails
		' Same filter rules as GetDataTableLike, followed by an ORDER BY clause.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf (TypeOf aspParam.Value Is System.String) Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' strOrderBy is inserted as raw SQL text, not as a parameter, so it must be a valid
			' ORDER BY list such as "[Updated] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' The same rule applies as in GetDataTableLike: each call needs SqlParameter
				' instances that belong to no other command.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataTableLikeSort = New clsRalbetoDtDeliveryDetails()
					daToFill.Fill(GetDataTableLikeSort)
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataTable and populates with a single record
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="intDeliveryID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <param name="intOrderID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <returns>
	''' Returns a strongly-typed DataTable filled with a single <see cref="clsRalbetoDsDeliveryDetails.DeliveryDetailsRow"/>
	''' from the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As System.Int32, ByVal intOrderID As System.Int32) As clsRalbetoDtDeliveryDetails

		' Looks up by the pair DeliveryID and OrderID, both compared with '='. A pair with no row
		' gives an empty table rather than an error.
		Try
			Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' AddWithValue infers SqlDbType.Int from the Int32 arguments.
				cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
				cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataTable = New clsRalbetoDtDeliveryDetails()
					daToFill.Fill(GetDataTable)
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataTable and populates with a single record
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="intDeliveryID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <param name="intOrderID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <returns>
	''' Returns a strongly-typed DataTable filled with a single <see cref="clsRalbetoDsDeliveryDetails.DeliveryDetailsRow"/>
	''' from the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As System.Int32, ByVal intOrderID As System.Int32) As clsRalbetoDtDeliveryDetails

		Try
			' The sort only has an effect when the key pair matches more than one row. strOrderBy
			' is raw SQL text, as in GetDataTableLikeSort.
			Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
				cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataTableSort = New clsRalbetoDtDeliveryDetails()
					daToFill.Fill(GetDataTableSort)
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsDeliveryDetails
		' Reads the whole table, unfiltered, into a new typed DataSet.
		Try
			Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSet = New clsRalbetoDsDeliveryDetails()
					' The source name "DeliveryDetails" makes Fill load the typed DataSet's table
					' of that name. A different name would make Fill add a separate untyped table.
					daToFill.Fill(GetDataSet, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsDeliveryDetails
		Try
			Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSetSort = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetDataSetSort, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="aspParams">Parameter values to filter the results</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryDetails

		' Unlike the Like variants, every parameter is an exact '=' match, strings included, so %
		' and _ in a string value are compared as literal characters.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					' The column name is the parameter name with '@' trimmed, so "@OrderID" yields
					' "[OrderID] = @OrderID".
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			' With no parameters every row is returned.
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSet = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetDataSet, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="aspParams">Parameter values to filter the results</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryDetails

		' Exact-match filters as in the filtered GetDataSet, then sorted by strOrderBy.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' strOrderBy is raw SQL text here too, appended after any WHERE clause.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSetSort = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetDataSetSort, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="aspParams">Parameter values to filter the results</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryDetails

		' Same LIKE-or-equals filter rules as GetDataTableLike, loaded into a typed DataSet
		' instead of a bare table.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf (TypeOf aspParam.Value Is System.String) Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' A SqlParameter already held by another command's collection is rejected here, so
				' each call needs fresh instances.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSetLike = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetDataSetLike, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with all the records
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="aspParams">Parameter values to filter the results</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with records from
	''' the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryDetails

		' LIKE-or-equals filters as in GetDataSetLike, followed by ORDER BY.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf (TypeOf aspParam.Value Is System.String) Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSetLikeSort = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetDataSetLikeSort, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with a single record
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="intDeliveryID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <param name="intOrderID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with  single <see cref="clsRalbetoDsDeliveryDetails.DeliveryDetailsRow"/>
	''' from the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As System.Int32, ByVal intOrderID As System.Int32) As clsRalbetoDsDeliveryDetails

		' Key lookup on DeliveryID and OrderID into a typed DataSet. An unmatched pair leaves the
		' DeliveryDetails table empty.
		Try
			Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
				cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetDataSet = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetDataSet, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with a single record
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="intDeliveryID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <param name="intOrderID">The primary key of an 'DeliveryDetails' records to read</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with  single <see cref="clsRalbetoDsDeliveryDetails.DeliveryDetailsRow"/>
	''' from the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As System.Int32, ByVal intOrderID As System.Int32) As clsRalbetoDsDeliveryDetails

		' Same query, timeout and result as the key overload of GetDataSet. Only the prefix of the
		' error message differs.
		Try
			Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
				cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetRecord = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetRecord, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with a single record
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="aspParams">Parameter values to filter the results</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with cusDsDeliveryDetails<see cref="clsRalbetoDsDeliveryDetails.DeliveryDetailsRow"/>
	''' from the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryDetails

		' Exact '=' filters on every parameter. Every row matching all filters is returned, not
		' just one, and no parameters return the whole table.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetRecord = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetRecord, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Creates a DataSet and populates with a single record
	''' from the 'DeliveryDetails' table.
	''' </summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="aspParams">Parameter values to filter the results</param>
	''' <returns>
	''' Returns a strongly-typed DataSet filled with cusDsDeliveryDetails<see cref="clsRalbetoDsDeliveryDetails.DeliveryDetailsRow"/>
	''' from the 'DeliveryDetails' table
	''' </returns>
	''' <remarks>
	''' Creates a SqlCommand using the specified connection and transaction objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	 ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsDeliveryDetails

		' String values become LIKE matches and other values '=' matches, as in GetDataTableLike.
		' Any number of rows can come back.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each aspParam In aspParams
				If (aspParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf (TypeOf aspParam.Value Is System.String) Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					GetRecordLike = New clsRalbetoDsDeliveryDetails()
					daToFill.Fill(GetRecordLike, "DeliveryDetails")
				End Using
			End Using

		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Function

	''' <summary>
	''' Fills a DataSet using all the records in the 'DeliveryDetails' table
	''' </summary>
	''' <param name="dsDataSet">The DataSet to fill, must be of type <see cref="clsRalbetoDsDeliveryDetails"/></param>
	''' <remarks>
	''' Opens a new SqlConnection and executes a SqlCommand with appropriate parameters.
	''' This method allows web methods to pass DataSet objects without having to expose
	''' the underlying SqlConnection and SqlCommand objects.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' Thrown if any errors occur accessing the SQL Server database
	''' </exception>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)

		' Uses its own connection built from modGlobals.Connection.RalbetoConnectionString. It takes
		' no transaction, so it runs apart from any transaction the caller holds.
		Try
			Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			Using cnMain As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cnMain.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnMain)
					cmdToExecute.CommandTimeout = 15
					Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						' If dsDataSet already has a DeliveryDetails table, the rows go into it:
						' rows are appended, or refreshed in place where the table has a primary
						' key and a key matches. Otherwise Fill creates the table from the result
						' columns.
						daToFill.Fill(dsDataSet, "DeliveryDetails")
					End Using
				End Using
				cnMain.Close()
			End Using
		Catch saExcept As System.Threading.ThreadAbortException
			Throw
		Catch excError As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: " & _
			 "Error retrieving data from table ""DeliveryDetails"": " & excError.Message, excError)
		End Try
	End Sub

#End Region

End Class
