Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbCredits

#Region "Constants"
#Region "Fields"
#End Region
#End Region

#Region "Methods"
#Region "Insert"
#Region "New values"
	''' <summary>Insert a Credits record to database</summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="intCustomerID">The value for the field</param>
	''' <param name="dtRequestedDate">The value for the field</param>
	''' <param name="strCustomerReference">The value for the field</param>
	''' <param name="intOrderID">The value for the field</param>
	''' <param name="intCreditReasonID">The value for the field (Optional)</param>
	''' <param name="strComment">The value for the field</param>
	''' <param name="blnImported">The value for the field</param>
	''' <param name="intCompanyID">The value for the field (Optional)</param>
	''' <param name="blnCreditApproved">The value for the field (Optional)</param>
	''' <param name="intApprovedByID">The value for the field (Optional)</param>
	''' <returns>The CreditID of the new record</returns>
	Friend Overloads Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, intCustomerID As Int32, dtRequestedDate As DateTime, strCustomerReference As String, intOrderID As Int32, intCreditReasonID As Int32?, strComment As String, blnImported As Boolean, intCompanyID As Int32?, blnCreditApproved As Boolean?, intApprovedByID As Int32?) As Int32
		Dim intCreditID As Int32
		Try
			Const strSqlInsert As String = "INSERT INTO [Credits] ([CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID]) VALUES (@CustomerID, @RequestedDate, @CustomerReference, @OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"
			' stTransaction may be Nothing only when the connection has no pending transaction;
			' otherwise SqlCommand refuses to execute. The connection must already be open.
			Using scCommand As New SqlCommand(strSqlInsert, scConnection, stTransaction)
				' The limit is fifteen seconds. A statement that runs longer throws a timeout
				' SqlException, which is wrapped below.
				scCommand.CommandTimeout = 15
				With scCommand.Parameters
					.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
					' SqlDbType.DateTime has a narrower range than .NET DateTime.
					' DateTime.MinValue therefore throws when the command executes.
					.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
					' Strings are passed as given, so Nothing fails the same way as an unset
					' parameter. No size is set, so it is taken from the length of the value.
					.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					' A parameter whose Value is Nothing is not sent at all and the statement then
					' fails. Empty optionals are therefore mapped to DBNull to store SQL NULL.
					If Not intCreditReasonID.HasValue Then
						.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
					End If
					.Add("@Comment", SqlDbType.VarChar).Value = strComment
					.Add("@Imported", SqlDbType.Bit).Value = blnImported
					If Not intCompanyID.HasValue Then
						.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					End If
					If Not blnCreditApproved.HasValue Then
						.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
					Else
						.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
					End If
					If Not intApprovedByID.HasValue Then
						.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
					End If
				End With
				scCommand.ExecuteNonQuery()
			End Using

			' @@Identity is tracked per session, so this query must use the same connection and
			' transaction as the insert and run straight after it. Another identity insert on this
			' connection in between would change the value it returns.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' @@Identity comes back as a numeric value and CInt converts it. A key above
				' Int32.MaxValue throws OverflowException, and a NULL result (no identity
				' generated in the session) throws InvalidCastException; both are wrapped below.
				intCreditID = CInt(scCommand.ExecuteScalar())
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			' Every other failure is wrapped here. The original is kept as InnerException, and its
			' message follows the method prefix.
			Throw New ApplicationException("clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & _
				exError.Message, exError)
		End Try
		' This is reached only when both the insert and the identity query succeed.
		Return intCreditID
	End Function

	''' <summary>Insert a Credits record to database</summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="intCreditID">The value for the field</param>
	''' <param name="intCustomerID">The value for the field</param>
	''' <param name="dtRequestedDate">The value for the field</param>
	''' <param name="strCustomerReference">The value for the field</param>
	''' <param name="intOrderID">The value for the field</param>
	''' <param name="intCreditReasonID">The value for the field (Optional)</param>
	''' <param name="strComment">The value for the field</param>
	''' <param name="blnImported">The value for the field</param>
	''' <param name="intCompanyID">The value for the field (Optional)</param>
	''' <param name="blnCreditApproved">The value for the field (Optional)</param>
	''' <param name="intApprovedByID">The value for the field (Optional)</param>
	Friend Overloads Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, intCreditID As Int32, intCustomerID As Int32, dtRequestedDate As DateTime, strCustomerReference As String, intOrderID As Int32, intCreditReasonID As Int32?, strComment As String, blnImported As Boolean, intCompanyID As Int32?, blnCreditApproved As Boolean?, intApprovedByID As Int32?)
		Try
			Const strSqlInsert As String = "INSERT INTO [Credits] ([CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID]) VALUES (@CreditID, @CustomerID, @RequestedDate, @CustomerReference, @OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"
			Using scCommand As New SqlCommand(strSqlInsert, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				With scCommand.Parameters
					' The caller supplies the key, and nothing is read back afterwards.
					.Add("@CreditID", SqlDbType.Int).Value = intCreditID
					.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
					.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
					.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					If Not intCreditReasonID.HasValue Then
						.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
					End If
					.Add("@Comment", SqlDbType.VarChar).Value = strComment
					.Add("@Imported", SqlDbType.Bit).Value = blnImported
					If Not intCompanyID.HasValue Then
						.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					End If
					If Not blnCreditApproved.HasValue Then
						.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
					Else
						.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
					End If
					If Not intApprovedByID.HasValue Then
						.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
					End If
				End With
				scCommand.ExecuteNonQuery()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub
#End Region
#Region "AutoKeys"
	''' <summary>Insert a Credits record to database</summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="drRow">A clsRalbetoDrCredits containing the data to insert</param>
	''' <remarks>Inserts a record to database. Updates the DataRow with new values from insert.</remarks>
	Friend Overloads Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrCredits)
		' CreditID is left out of the insert so the database assigns it; the new key is then
		' copied into drRow.
		Try
			Const strSqlInsert As String = "INSERT INTO [Credits] ([CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID]) VALUES (@CustomerID, @RequestedDate, @CustomerReference, @OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"
			Using scCommand As New SqlCommand(strSqlInsert, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				With scCommand.Parameters
					' Row values go in unchanged, so a DBNull in the row is stored as NULL without
					' the HasValue checks the value overloads need.
					.Add("@CustomerID", SqlDbType.Int).Value = drRow(FieldNameCustomerID)
					.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow(FieldNameRequestedDate)
					.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow(FieldNameCustomerReference)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
					.Add("@Comment", SqlDbType.VarChar).Value = drRow(FieldNameComment)
					.Add("@Imported", SqlDbType.Bit).Value = drRow(FieldNameImported)
					.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
					.Add("@CreditApproved", SqlDbType.Bit).Value = drRow(FieldNameCreditApproved)
					.Add("@ApprovedByID", SqlDbType.Int).Value = drRow(FieldNameApprovedByID)
				End With
				scCommand.ExecuteNonQuery()
			End Using

			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' The scalar is stored as returned, so any conversion is left to the CreditID
				' column of the row. No other field of the row is refreshed.
				drRow(FieldNameCreditID) = scCommand.ExecuteScalar()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.InsertAutoKeys: Error inserting record to table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub
#End Region
#Region "ManualKeys"
	''' <summary>Insert a Credits record to database</summary>
	''' <param name="scConnection"></param>
	''' <param name="drRow">A clsRalbetoDrCredits containing the data to insert</param>
	''' <remarks>Inserts a record to database. Does not update DataRow.</remarks>
	Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsRalbetoDrCredits)
		Try
			Const strSqlInsert As String = "INSERT INTO [Credits] ([CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID]) VALUES (@CreditID, @CustomerID, @RequestedDate, @CustomerReference, @OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"
			' No transaction is set, so the connection must have none pending. It must already be
			' open and is left open.
			Using scCommand As New SqlCommand(strSqlInsert, scConnection)
				scCommand.CommandTimeout = 15
				With scCommand.Parameters
					' CreditID comes from the row, and the row is not changed after the insert.
					.Add("@CreditID", SqlDbType.Int).Value = drRow(FieldNameCreditID)
					.Add("@CustomerID", SqlDbType.Int).Value = drRow(FieldNameCustomerID)
					.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow(FieldNameRequestedDate)
					.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow(FieldNameCustomerReference)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
					.Add("@Comment", SqlDbType.VarChar).Value = drRow(FieldNameComment)
					.Add("@Imported", SqlDbType.Bit).Value = drRow(FieldNameImported)
					.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
					.Add("@CreditApproved", SqlDbType.Bit).Value = drRow(FieldNameCreditApproved)
					.Add("@ApprovedByID", SqlDbType.Int).Value = drRow(FieldNameApprovedByID)
				End With
				scCommand.ExecuteNonQuery()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub

	''' <summary>Insert a Credits record to database</summary>
	''' <param name="scConnection"></param>
	''' <param name="stTransaction"></param>
	''' <param name="drRow">A clsRalbetoDrCredits containing the data to insert</param>
	''' <remarks>Inserts a record to database. Does not update DataRow.</remarks>
	Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrCredits)
		Try
			Const strSqlInsert As String = "INSERT INTO [Credits] ([CreditID], [CustomerID], [RequestedDate], [CustomerReference], [OrderID], [CreditReasonID], [Comment], [Imported], [CompanyID], [CreditApproved], [ApprovedByID]) VALUES (@CreditID, @CustomerID, @RequestedDate, @CustomerReference, @OrderID, @CreditReasonID, @Comment, @Imported, @CompanyID, @CreditApproved, @ApprovedByID)"
			Using scCommand As New SqlCommand(strSqlInsert, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				With scCommand.Parameters
					.Add("@CreditID", SqlDbType.Int).Value = drRow(FieldNameCreditID)
					.Add("@CustomerID", SqlDbType.Int).Value = drRow(FieldNameCustomerID)
					.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow(FieldNameRequestedDate)
					.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow(FieldNameCustomerReference)
					.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
					.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
					.Add("@Comment", SqlDbType.VarChar).Value = drRow(FieldNameComment)
					.Add("@Imported", SqlDbType.Bit).Value = drRow(FieldNameImported)
					.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
					.Add("@CreditApproved", SqlDbType.Bit).Value = drRow(FieldNameCreditApproved)
					.Add("@ApprovedByID", SqlDbType.Int).Value = drRow(FieldNameApprovedByID)
				End With
				scCommand.ExecuteNonQuery()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.Insert: Error inserting record to table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub
#End Region
#End Region
#Region "Update"
#Region "DataRecord"
	''' <summary>Update a Credits record with new values</summary>
	''' <param name="drRow">A clsRalbetoDrCredits containing the data to save to database</param>
	''' <remarks>The CreditID field of DataRow is used to select which record to update</remarks>
	Friend Shared Sub Update(drRow As clsRalbetoDrCredits)
		Try
			Const strSqlUpdate As String = "UPDATE [Credits] SET [CustomerID] = @CustomerID, [RequestedDate] = @RequestedDate, [CustomerReference] = @CustomerReference, [OrderID] = @OrderID, [CreditReasonID] = @CreditReasonID, [Comment] = @Comment, [Imported] = @Imported, [CompanyID] = @CompanyID, [CreditApproved] = @CreditApproved, [ApprovedByID] = @ApprovedByID WHERE [CreditID] = @CreditID"
			' Opens its own connection, so this update never joins a transaction the caller holds
			' on another connection.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlUpdate, scConnection)
					scCommand.CommandTimeout = 15
					With scCommand.Parameters
						' The row's CreditID selects the record, and every other column is
						' overwritten from the row. A DBNull in the row clears that column.
						.Add("@CreditID", SqlDbType.Int).Value = drRow(FieldNameCreditID)
						.Add("@CustomerID", SqlDbType.Int).Value = drRow(FieldNameCustomerID)
						.Add("@RequestedDate", SqlDbType.DateTime).Value = drRow(FieldNameRequestedDate)
						.Add("@CustomerReference", SqlDbType.VarChar).Value = drRow(FieldNameCustomerReference)
						.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
						.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
						.Add("@Comment", SqlDbType.VarChar).Value = drRow(FieldNameComment)
						.Add("@Imported", SqlDbType.Bit).Value = drRow(FieldNameImported)
						.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
						.Add("@CreditApproved", SqlDbType.Bit).Value = drRow(FieldNameCreditApproved)
						.Add("@ApprovedByID", SqlDbType.Int).Value = drRow(FieldNameApprovedByID)
					End With
					' The row count from ExecuteNonQuery is ignored. A CreditID that matches no
					' record updates nothing and raises no error.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub
#End Region
#Region "New values"
	''' <summary>Update a Credits record</summary>
	''' <param name="intCreditID">Specify which record to update</param>
	''' <param name="intCustomerID">The new value for the field</param>
	''' <param name="dtRequestedDate">The new value for the field</param>
	''' <param name="strCustomerReference">The new value for the field</param>
	''' <param name="intOrderID">The new value for the field</param>
	''' <param name="intCreditReasonID">The new value for the field (Optional)</param>
	''' <param name="strComment">The new value for the field</param>
	''' <param name="blnImported">The new value for the field</param>
	''' <param name="intCompanyID">The new value for the field (Optional)</param>
	''' <param name="blnCreditApproved">The new value for the field (Optional)</param>
	''' <param name="intApprovedByID">The new value for the field (Optional)</param>
	''' <remarks>Update a record in database</remarks>
	Friend Shared Sub Update(intCreditID As Int32, intCustomerID As Int32, dtRequestedDate As DateTime, strCustomerReference As String, intOrderID As Int32, intCreditReasonID As Int32?, strComment As String, blnImported As Boolean, intCompanyID As Int32?, blnCreditApproved As Boolean?, intApprovedByID As Int32?)
		Try
			Const strSqlUpdate As String = "UPDATE [Credits] SET [CustomerID] = @CustomerID, [RequestedDate] = @RequestedDate, [CustomerReference] = @CustomerReference, [OrderID] = @OrderID, [CreditReasonID] = @CreditReasonID, [Comment] = @Comment, [Imported] = @Imported, [CompanyID] = @CompanyID, [CreditApproved] = @CreditApproved, [ApprovedByID] = @ApprovedByID WHERE [CreditID] = @CreditID"
			' Opens and disposes its own connection on each call, outside any caller transaction.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlUpdate, scConnection)
					scCommand.CommandTimeout = 15
					With scCommand.Parameters
						' Every column is written, not just the changed ones. To set only some
						' columns, use the ParamArray overload.
						.Add("@CreditID", SqlDbType.Int).Value = intCreditID
						.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
						.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
						.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
						.Add("@OrderID", SqlDbType.Int).Value = intOrderID
						If Not intCreditReasonID.HasValue Then
							.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
						Else
							.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
						End If
						.Add("@Comment", SqlDbType.VarChar).Value = strComment
						.Add("@Imported", SqlDbType.Bit).Value = blnImported
						If Not intCompanyID.HasValue Then
							.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
						Else
							.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
						End If
						If Not blnCreditApproved.HasValue Then
							.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
						Else
							.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
						End If
						If Not intApprovedByID.HasValue Then
							.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
						Else
							.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
						End If
					End With
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub

	''' <summary>Update a Credits record using an open connection</summary>
	''' <param name="scConnection"></param>
	''' <param name="intCreditID">Specify which record to update</param>
	''' <param name="intCustomerID">The new value for the field</param>
	''' <param name="dtRequestedDate">The new value for the field</param>
	''' <param name="strCustomerReference">The new value for the field</param>
	''' <param name="intOrderID">The new value for the field</param>
	''' <param name="intCreditReasonID">The new value for the field (Optional)</param>
	''' <param name="strComment">The new value for the field</param>
	''' <param name="blnImported">The new value for the field</param>
	''' <param name="intCompanyID">The new value for the field (Optional)</param>
	''' <param name="blnCreditApproved">The new value for the field (Optional)</param>
	''' <param name="intApprovedByID">The new value for the field (Optional)</param>
	''' <remarks>Update a record in database</remarks>
	Friend Shared Sub Update(scConnection As SqlConnection, intCreditID As Int32, intCustomerID As Int32, dtRequestedDate As DateTime, strCustomerReference As String, intOrderID As Int32, intCreditReasonID As Int32?, strComment As String, blnImported As Boolean, intCompanyID As Int32?, blnCreditApproved As Boolean?, intApprovedByID As Int32?)
		Try
			Const strSqlUpdate As String = "UPDATE [Credits] SET [CustomerID] = @CustomerID, [RequestedDate] = @RequestedDate, [CustomerReference] = @CustomerReference, [OrderID] = @OrderID, [CreditReasonID] = @CreditReasonID, [Comment] = @Comment, [Imported] = @Imported, [CompanyID] = @CompanyID, [CreditApproved] = @CreditApproved, [ApprovedByID] = @ApprovedByID WHERE [CreditID] = @CreditID"
			' No transaction is set, so the connection must have none pending. It is used as given
			' and left open.
			Using scCommand As New SqlCommand(strSqlUpdate, scConnection)
				scCommand.CommandTimeout = 15
				With scCommand.Parameters
					.Add("@CreditID", SqlDbType.Int).Value = intCreditID
					.Add("@CustomerID", SqlDbType.Int).Value = intCustomerID
					.Add("@RequestedDate", SqlDbType.DateTime).Value = dtRequestedDate
					.Add("@CustomerReference", SqlDbType.VarChar).Value = strCustomerReference
					.Add("@OrderID", SqlDbType.Int).Value = intOrderID
					If Not intCreditReasonID.HasValue Then
						.Add("@CreditReasonID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@CreditReasonID", SqlDbType.Int).Value = intCreditReasonID
					End If
					.Add("@Comment", SqlDbType.VarChar).Value = strComment
					.Add("@Imported", SqlDbType.Bit).Value = blnImported
					If Not intCompanyID.HasValue Then
						.Add("@CompanyID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					End If
					If Not blnCreditApproved.HasValue Then
						.Add("@CreditApproved", SqlDbType.Bit).Value = DBNull.Value
					Else
						.Add("@CreditApproved", SqlDbType.Bit).Value = blnCreditApproved
					End If
					If Not intApprovedByID.HasValue Then
						.Add("@ApprovedByID", SqlDbType.Int).Value = DBNull.Value
					Else
						.Add("@ApprovedByID", SqlDbType.Int).Value = intApprovedByID
					End If
				End With
				scCommand.ExecuteNonQuery()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub
#End Region
#Region "Specific Parameters"
	''' <summary>Update a Credits record</summary>
	''' <param name="intCreditID">field(s) parameter (Original value)</param>
	''' <param name="aspParams">Array of sql parameters to update. Must have the same name as field in database. E.g. @Name</param>
	''' <remarks>Each sql parameter must have the same name as corresponding field in database, prefixed with a "@"</remarks>
	Friend Shared Sub Update(intCreditID As Int32, ParamArray aspParams() As SqlParameter)
		Dim strSqlFields As String
		Dim alstrFields As New List(Of String)
		Try
			' Extract field names from parameter list
			For Each aspParam As SqlParameter In aspParams
				' This check runs before any connection is opened. The exception is caught below
				' and wrapped again in a second ApplicationException.
				If Not aspParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Each parameter name becomes a column name, and the parameter itself carries the
				' value. For example, "@Comment" gives "[Comment] = @Comment". Only the name
				' reaches the SQL text, so it must match a column of Credits exactly.
				alstrFields.Add("[" & aspParam.ParameterName.TrimStart("@"c) & "] = " & aspParam.ParameterName)
			Next
			strSqlFields = String.Join(", ", alstrFields.ToArray())
			' With no parameters the SET list is empty and the statement fails on the server. A
			' caller parameter named "@CreditID" would clash with the key parameter added below.
			Dim strSqlUpdate As String = "UPDATE [Credits] SET " & strSqlFields & " WHERE [CreditID] = @CreditID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlUpdate, scConnection)
					scCommand.CommandTimeout = 15
					' The key is added by name ahead of the caller's parameters. The SET list
					' refers to the caller's parameters only by name, so their order does not
					' matter.
					scCommand.Parameters.Add("@CreditID", SqlDbType.Int).Value = intCreditID
					' AddRange takes the caller's SqlParameter objects themselves, not copies. A
					' parameter already held by another command's collection throws, so each call
					' needs fresh ones.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exSql As System.Threading.ThreadAbortException
			' Excluded - Can be due to Response.End etc
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsRalbetoDbCredits.Update: Error updating record in table ""Credits"": " & _
				exError.Message, exError)
		End Try
	End Sub
#End Region
#End Region
#End Region

End Class
