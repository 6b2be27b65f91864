Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region "Field Name Constants"

#End Region

#Region "Database Update Methods"

	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrSpotlessRequest)
		Try
			' The SET list names all sixteen non-key columns, and each is bound below from the
			' matching field of drRow, so a new column has to be added both to this text and to
			' the parameter list.
			Dim strSql As String = "UPDATE [SpotlessRequest] SET [RequestType] = @RequestType, [RequestDate] = @RequestDate, [RequestOrderID] = @RequestOrderID, [RequestTotal] = @RequestTotal, [ShipToName] = @ShipToName, [ShipToDeliverTo] = @ShipToDeliverTo, [ShipToStreet] = @ShipToStreet, [ShipToCity] = @ShipToCity, [ShipToState] = @ShipToState, [ShipToPostalCode] = @ShipToPostalCode, [ShipToCountry] = @ShipToCountry, [BillToName] = @BillToName, [PaymentTerm] = @PaymentTerm, [CompanyCode] = @CompanyCode, [SpotlessOrderID] = @SpotlessOrderID, [Created] = @Created WHERE [SpotlessRequestID] = @SpotlessRequestID"

			' Passing stTransaction enlists the command in the caller's transaction; SqlClient
			' refuses to run a command on a connection with a pending local transaction unless the
			' command carries that transaction.
			Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

				' The timeout is in seconds.
				cmdToExecute.CommandTimeout = 15
				' The row indexer yields Object, so a null column arrives as DBNull.Value and is
				' sent as SQL NULL. RequestDate and RequestTotal are sent as NVarChar text, not as
				' date or number types.
				cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessRequestID)
				cmdToExecute.Parameters.Add("@RequestType", SqlDbType.NVarChar).Value = drRow(FieldNameRequestType)
				cmdToExecute.Parameters.Add("@RequestDate", SqlDbType.NVarChar).Value = drRow(FieldNameRequestDate)
				cmdToExecute.Parameters.Add("@RequestOrderID", SqlDbType.NVarChar).Value = drRow(FieldNameRequestOrderID)
				cmdToExecute.Parameters.Add("@RequestTotal", SqlDbType.NVarChar).Value = drRow(FieldNameRequestTotal)
				cmdToExecute.Parameters.Add("@ShipToName", SqlDbType.NVarChar).Value = drRow(FieldNameShipToName)
				cmdToExecute.Parameters.Add("@ShipToDeliverTo", SqlDbType.NVarChar).Value = drRow(FieldNameShipToDeliverTo)
				cmdToExecute.Parameters.Add("@ShipToStreet", SqlDbType.NVarChar).Value = drRow(FieldNameShipToStreet)
				cmdToExecute.Parameters.Add("@ShipToCity", SqlDbType.NVarChar).Value = drRow(FieldNameShipToCity)
				cmdToExecute.Parameters.Add("@ShipToState", SqlDbType.NVarChar).Value = drRow(FieldNameShipToState)
				cmdToExecute.Parameters.Add("@ShipToPostalCode", SqlDbType.NVarChar).Value = drRow(FieldNameShipToPostalCode)
				cmdToExecute.Parameters.Add("@ShipToCountry", SqlDbType.NVarChar).Value = drRow(FieldNameShipToCountry)
				cmdToExecute.Parameters.Add("@BillToName", SqlDbType.NVarChar).Value = drRow(FieldNameBillToName)
				cmdToExecute.Parameters.Add("@PaymentTerm", SqlDbType.NVarChar).Value = drRow(FieldNamePaymentTerm)
				cmdToExecute.Parameters.Add("@CompanyCode", SqlDbType.NVarChar).Value = drRow(FieldNameCompanyCode)
				cmdToExecute.Parameters.Add("@SpotlessOrderID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessOrderID)
				cmdToExecute.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)

				cmdToExecute.ExecuteNonQuery()

			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A bare Throw passes thread aborts through unchanged, so they are never wrapped by
			' the handler below.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped, with the original kept as InnerException so the SQL
			' error stays available.
			Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidSpotlessRequestID As Guid, ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSql As String

		Dim lstrChanges = New List(Of String)

		Try

			For Each param In aspParams
				' This check runs inside the Try, so the caller receives it wrapped in the
				' ApplicationException thrown below.
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				lstrChanges.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)
			Next

			' With no parameters the SET list would be empty, so at least one parameter is needed
			' to form a statement.
			strSql = "UPDATE [SpotlessRequest] SET " & String.Join(", ", lstrChanges.ToArray) & " WHERE [SpotlessRequestID] = @SpotlessRequestID"

			Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' The key is bound here from guidSpotlessRequestID rather than taken from
				' aspParams, so callers pass only the columns they want changed.
				cmdToExecute.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID

				' AddRange attaches the caller's own parameter objects. SqlClient rejects a
				' parameter that already belongs to another command's collection, so each call
				' needs parameter objects not yet added elsewhere.
				cmdToExecute.Parameters.AddRange(aspParams)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Update: Error updating record in table ""SpotlessRequest"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

	''' <summary>
	''' Reads the whole table and returns its first row, or Nothing when the table is empty; with no
	''' ORDER BY, the query does not fix which row comes first.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDrSpotlessRequest

		Dim drReturn As clsRalbetoDrSpotlessRequest = Nothing
		Dim strSql As String

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

			' Each read opens its own connection and uses no transaction, independent of any
			' connection passed to Update.
			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

						Using dt = New clsRalbetoDtSpotlessRequest()
							' Fill loads every row of the result into the typed table before the
							' first one is picked.
							adpAdapter.Fill(dt)

							' The cast needs clsRalbetoDtSpotlessRequest to create rows of type
							' clsRalbetoDrSpotlessRequest. The returned row still belongs to the table
							' disposed just below.
							If dt.Rows.Count > 0 Then drReturn = CType(dt.Rows(0), clsRalbetoDrSpotlessRequest)

						End Using
					End Using
				End Using

				' The explicit Close covers the normal path; the Using block still disposes the
				' connection when an exception leaves early.
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Returns the first row matching all parameters, each compared for equality and joined with
	''' AND, or Nothing if none match. With no parameters it behaves like GetDataRow().
	''' </summary>
	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSpotlessRequest
		Dim drReturn As clsRalbetoDrSpotlessRequest = Nothing
		Dim strSql As String
		Dim param As SqlClient.SqlParameter
		Dim lstrWheres As New List(Of String)

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

			For Each param In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' Trim strips "@" from both ends of the name, unlike the TrimStart used in Update.
				' Parameters "@CompanyCode" and "@PaymentTerm" give " WHERE [CompanyCode] =
				' @CompanyCode AND [PaymentTerm] = @PaymentTerm".
				lstrWheres.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			' Join here is the Visual Basic Strings.Join, which takes the array first and the
			' separator second.
			If lstrWheres.Count > 0 Then strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

						Using dt = New clsRalbetoDtSpotlessRequest()
							adpAdapter.Fill(dt)

							' Only the first matching row is returned; any further matches are
							' discarded with the table.
							If dt.Rows.Count > 0 Then drReturn = CType(dt.Rows(0), clsRalbetoDrSpotlessRequest)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Same as the parameter overload of GetDataRow, except that string values are compared with
	''' LIKE, so the caller writes any wildcards into the value itself.
	''' </summary>
	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSpotlessRequest
		Dim drReturn As clsRalbetoDrSpotlessRequest = Nothing
		Dim strSql As String
		Dim param As SqlClient.SqlParameter
		Dim lstrWheres As New List(Of String)

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

			For Each param In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' The operator follows the runtime type of Value, not the SqlDbType. "@ShipToCity"
				' with the value "Ber%" gives "[ShipToCity] LIKE @ShipToCity", while a Guid value
				' gives "=".
				If TypeOf param.Value Is String Then
					lstrWheres.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
				Else
					lstrWheres.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
				End If
			Next
			If lstrWheres.Count > 0 Then strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

						Using dt = New clsRalbetoDtSpotlessRequest()
							adpAdapter.Fill(dt)

							If dt.Rows.Count > 0 Then drReturn = CType(dt.Rows(0), clsRalbetoDrSpotlessRequest)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	Friend Shared Function GetDataRow(ByVal guidSpotlessRequestID As Guid) As clsRalbetoDrSpotlessRequest

		Dim drReturn As clsRalbetoDrSpotlessRequest = Nothing
		Dim strSql As String

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15
					' AddWithValue infers UniqueIdentifier from the Guid type, which matches the
					' explicit type used in Update.
					cmdToExecute.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

						Using dt = New clsRalbetoDtSpotlessRequest()
							adpAdapter.Fill(dt)

							If dt.Rows.Count > 0 Then drReturn = CType(dt.Rows(0), clsRalbetoDrSpotlessRequest)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Returns every row of the table in a new typed table that the caller owns and should dispose.
	''' An empty table yields an empty table, not Nothing, unlike the row getters.
	''' </summary>
	Friend Shared Function GetDataTable() As clsRalbetoDtSpotlessRequest

		Dim dtReturn As clsRalbetoDtSpotlessRequest
		Dim strSql As String

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' The table is only created inside the Try, and every failure rethrows, so
						' the method never returns dtReturn unassigned.
						dtReturn = New clsRalbetoDtSpotlessRequest()
						adpAdapter.Fill(dtReturn)
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' strOrderBy is appended to the SQL as raw text, not as a parameter, so it must be a valid
	''' ORDER BY list such as "[Created] DESC". An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtSpotlessRequest

		Dim dtReturn As clsRalbetoDtSpotlessRequest
		Dim strSql As String

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						dtReturn = New clsRalbetoDtSpotlessRequest()
						' Fill adds rows in the order the server returns them, so the table keeps
						' the requested sort.
						adpAdapter.Fill(dtReturn)
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns all rows matching every parameter by equality, joined with AND; with no parameters
	''' it returns the whole table.
	''' </summary>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessRequest
		Dim dtReturn As clsRalbetoDtSpotlessRequest
		Dim strSql As String
		Dim param As SqlClient.SqlParameter
		Dim lstrWheres As New List(Of String)

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

			For Each param In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				lstrWheres.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			If lstrWheres.Count > 0 Then strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						dtReturn = New clsRalbetoDtSpotlessRequest()
						adpAdapter.Fill(dtReturn)
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Combines the equality filter of GetDataTable(aspParams) with the sort of
	''' GetDataTableSort(strOrderBy).
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessRequest
		Dim dtReturn As clsRalbetoDtSpotlessRequest
		Dim strSql As String
		Dim param As SqlClient.SqlParameter
		Dim lstrWheres As New List(Of String)

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

			For Each param In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				lstrWheres.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			If lstrWheres.Count > 0 Then strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")

			' ORDER BY is appended only after the WHERE clause is complete, because SQL requires
			' it to follow the filter.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						dtReturn = New clsRalbetoDtSpotlessRequest()
						adpAdapter.Fill(dtReturn)
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessRequest
		Dim dtReturn As clsRalbetoDtSpotlessRequest
		Dim strSql As String
		Dim param As SqlClient.SqlParameter
		Dim lstrWheres As New List(Of String)

		Try

			strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"

			For Each param In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' A DBNull or numeric value is not a String, so it takes the equality branch.
				If TypeOf param.Value Is String Then
					lstrWheres.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
				Else
					lstrWheres.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
				End If
			Next
			If lstrWheres.Count > 0 Then strSql &= " WHERE " & Join(lstrWheres.ToArray, " AND ")

			Using scConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

				scConnection.Open()

				Using cmdToExecute = New SqlClient.SqlCommand(strSql, scConnection)

					cmdToExecute.CommandTimeout = 15

					cmdToExecute.Parameters.AddRange(aspParams)

					Using adpAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						dtReturn = New clsRalbetoDtSpotlessRequest()
						' When nothing matches, the typed table comes back empty rather than as
						' Nothing.
						adpAdapter.Fill(dtReturn)
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New Global.System.ApplicationException("clsRalbetoDbSpotlessRequest.GetDataTable: Error retrieving data from table ""SpotlessRequest"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

End Class
