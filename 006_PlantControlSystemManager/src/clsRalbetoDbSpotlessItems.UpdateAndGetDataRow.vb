Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems

#Region "Constants"
#End Region

#Region "UPDATE"

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="drRow">Data row</param>
	Friend Shared Sub Update(ByVal drRow As clsRalbetoDrSpotlessItems)
		' Opens and closes its own connection, so this update cannot take part in a caller's
		' transaction; the overloads taking a connection and transaction do that. Every non-key
		' column is overwritten from the row, and a key that matches no record updates nothing
		' without raising an error.
		Try
			Dim sbSQL As String = _
				"UPDATE [SpotlessItems] SET [DeliveryDate] = @DeliveryDate, [SupplierPartID] = @SupplierPartID, [Quantity] = @Quantity, [UnitPrice] = @UnitPrice, [Description] = @Description, [UnitOfMeasure] = @UnitOfMeasure, [Domain] = @Domain, [ItemAction] = @ItemAction, [ItemCategory] = @ItemCategory, [PriceUnit] = @PriceUnit, [ItemValue] = @ItemValue, [BuyerPartID] = @BuyerPartID, [SpotlessRequestID] = @SpotlessRequestID, [Created] = @Created WHERE [SpotlessItemID] = @SpotlessItemID"

			' Create a connection
			Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
				' Open the connection
				cnDatabase.Open()
				' Create the command
				Using cmCommand As New SqlCommand(sbSQL, cnDatabase)
					' Seconds; a slower statement raises a timeout SqlException, which the catch
					' below wraps.
					cmCommand.CommandTimeout = 15

					' Add the parameter values
					cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessItemID)
					' Row values are passed as Object, so a DBNull field is written as SQL NULL.
					cmCommand.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow(FieldNameDeliveryDate)
					cmCommand.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierPartID)
					cmCommand.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = drRow(FieldNameQuantity)
					cmCommand.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow(FieldNameUnitPrice)
					cmCommand.Parameters.Add("@Description", SqlDbType.NVarChar).Value = drRow(FieldNameDescription)
					cmCommand.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasure)
					cmCommand.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = drRow(FieldNameDomain)
					cmCommand.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = drRow(FieldNameItemAction)
					cmCommand.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow(FieldNameItemCategory)
					cmCommand.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow(FieldNamePriceUnit)
					cmCommand.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = drRow(FieldNameItemValue)
					cmCommand.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow(FieldNameBuyerPartID)
					cmCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessRequestID)
					' Created is sent as DateTime; a value outside the SQL Server datetime range
					' raises an error at execution.
					cmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)

					' Execute the command
					cmCommand.ExecuteNonQuery()
				End Using
				' Close the connection
				cnDatabase.Close()
			End Using
		Catch ex As ThreadAbortException
			' Rethrown unwrapped so a thread abort is not reported as a data error.
			Throw
		Catch ex As Exception
			' Every other failure, SqlException included, gets the method name prefixed; the
			' original stays in InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="guidSpotlessItemID">Unique identifier for record</param>
	''' <param name="aspParams">Parameters (in "column name", "value" format; e.g., "@MyColumn", "ValueToSet")</param>
	Friend Shared Sub Update(ByVal guidSpotlessItemID As Guid, _
					 ByVal ParamArray aspParams() As SqlParameter)
		' Updates only the columns named by aspParams: each parameter name without its '@' is
		' taken as the column name. With no parameters the SET list is empty and the statement
		' fails when executed.
		Dim sbSQL As String
		Dim asList As New List(Of String)
		Try
			' Prepare SQL UPDATE string
			For Each spParam As SqlParameter In aspParams
				' Parameter must start with "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					' This throw is inside the Try, so callers receive it wrapped by the catch
					' below, with the Update prefix added to this message.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Example: a parameter named "@Quantity" yields "[Quantity] = @Quantity".
				asList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			sbSQL = "UPDATE [SpotlessItems] SET " & String.Join(", ", asList.ToArray) & " WHERE [SpotlessItemID] = @SpotlessItemID"
			' Create a connection
			Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
				' Open the connection
				cnDatabase.Open()
				' Create the command
				Using cmCommand As New SqlCommand(sbSQL, cnDatabase)
					cmCommand.CommandTimeout = 15

					' Add the parameter values
					cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
					' The caller's SqlParameter objects join this command's collection; an
					' instance already held by another collection is rejected, so pass new
					' instances for each call.
					cmCommand.Parameters.AddRange(aspParams)

					' Execute the command
					cmCommand.ExecuteNonQuery()
				End Using
				' Close the connection
				cnDatabase.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="scConnection">Connection to database</param>
	''' <param name="guidSpotlessItemID">Unique identifier for record</param>
	''' <param name="strDeliveryDate">Value for DeliveryDate</param>
	''' <param name="strSupplierPartID">Value for SupplierPartID</param>
	''' <param name="strQuantity">Value for Quantity</param>
	''' <param name="strUnitPrice">Value for UnitPrice</param>
	''' <param name="strDescription">Value for Description</param>
	''' <param name="strUnitOfMeasure">Value for UnitOfMeasure</param>
	''' <param name="strDomain">Value for Domain</param>
	''' <param name="strItemAction">Value for ItemAction</param>
	''' <param name="strItemCategory">Value for ItemCategory</param>
	''' <param name="strPriceUnit">Value for PriceUnit</param>
	''' <param name="strItemValue">Value for ItemValue</param>
	''' <param name="strBuyerPartID">Value for BuyerPartID</param>
	''' <param name="guidSpotlessRequestID">Value for SpotlessRequestID</param>
	''' <param name="dtCreated">Value for Created</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
					 ByVal guidSpotlessItemID As Guid, _
					 ByVal strDeliveryDate As String, _
					 ByVal strSupplierPartID As String, _
					 ByVal strQuantity As String, _
					 ByVal strUnitPrice As String, _
					 ByVal strDescription As String, _
					 ByVal strUnitOfMeasure As String, _
					 ByVal strDomain As String, _
					 ByVal strItemAction As String, _
					 ByVal strItemCategory As String, _
					 ByVal strPriceUnit As String, _
					 ByVal strItemValue As String, _
					 ByVal strBuyerPartID As String, _
					 ByVal guidSpotlessRequestID As Guid, _
					 ByVal dtCreated As Date)
		' Runs on the caller's connection, which must already be open and is left open. If a local
		' transaction is pending on it, this command carries none and ExecuteNonQuery throws; use
		' the overload that takes the transaction.
		Try
			Dim sbSQL As String = _
				"UPDATE [SpotlessItems] SET [DeliveryDate] = @DeliveryDate, [SupplierPartID] = @SupplierPartID, [Quantity] = @Quantity, [UnitPrice] = @UnitPrice, [Description] = @Description, [UnitOfMeasure] = @UnitOfMeasure, [Domain] = @Domain, [ItemAction] = @ItemAction, [ItemCategory] = @ItemCategory, [PriceUnit] = @PriceUnit, [ItemValue] = @ItemValue, [BuyerPartID] = @BuyerPartID, [SpotlessRequestID] = @SpotlessRequestID, [Created] = @Created WHERE [SpotlessItemID] = @SpotlessItemID"

			' Create the command
			Using cmCommand As New SqlCommand(sbSQL, scConnection)
				cmCommand.CommandTimeout = 15

				' Add the parameter values
				cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
				' A Nothing string leaves the parameter without a value and execution fails; it is
				' not sent as SQL NULL.
				cmCommand.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
				cmCommand.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
				cmCommand.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
				cmCommand.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
				cmCommand.Parameters.Add("@Description", SqlDbType.NVarChar).Value = strDescription
				cmCommand.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
				cmCommand.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = strDomain
				cmCommand.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
				cmCommand.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
				cmCommand.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
				cmCommand.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
				cmCommand.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
				cmCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
				' An unassigned Date lies outside the SQL Server datetime range and raises an
				' error at execution.
				cmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated

				' Execute the command
				cmCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="scConnection">Connection to database</param>
	''' <param name="drRow">Data row</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
				 ByVal drRow As clsRalbetoDrSpotlessItems)
		' Same statement as the row overload that opens its own connection, but run on the
		' caller's open connection, which stays open; a pending transaction on it makes execution
		' fail.
		Try
			Dim sbSQL As String = _
				"UPDATE [SpotlessItems] SET [DeliveryDate] = @DeliveryDate, [SupplierPartID] = @SupplierPartID, [Quantity] = @Quantity, [UnitPrice] = @UnitPrice, [Description] = @Description, [UnitOfMeasure] = @UnitOfMeasure, [Domain] = @Domain, [ItemAction] = @ItemAction, [ItemCategory] = @ItemCategory, [PriceUnit] = @PriceUnit, [ItemValue] = @ItemValue, [BuyerPartID] = @BuyerPartID, [SpotlessRequestID] = @SpotlessRequestID, [Created] = @Created WHERE [SpotlessItemID] = @SpotlessItemID"

			' Create the command
			Using cmCommand As New SqlCommand(sbSQL, scConnection)
				cmCommand.CommandTimeout = 15

				' Add the parameter values
				cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessItemID)
				' DBNull fields in the row are written as SQL NULL.
				cmCommand.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow(FieldNameDeliveryDate)
				cmCommand.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierPartID)
				cmCommand.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = drRow(FieldNameQuantity)
				cmCommand.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow(FieldNameUnitPrice)
				cmCommand.Parameters.Add("@Description", SqlDbType.NVarChar).Value = drRow(FieldNameDescription)
				cmCommand.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasure)
				cmCommand.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = drRow(FieldNameDomain)
				cmCommand.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = drRow(FieldNameItemAction)
				cmCommand.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow(FieldNameItemCategory)
				cmCommand.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow(FieldNamePriceUnit)
				cmCommand.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = drRow(FieldNameItemValue)
				cmCommand.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow(FieldNameBuyerPartID)
				cmCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessRequestID)
				cmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)

				' Execute the command
				cmCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="scConnection">Connection to database</param>
	''' <param name="guidSpotlessItemID">Unique identifier for record</param>
	''' <param name="aspParams">Parameters (in "column name", "value" format; e.g., "@MyColumn", "ValueToSet")</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
			 ByVal guidSpotlessItemID As Guid, _
			 ByVal ParamArray aspParams() As SqlParameter)
		Dim sbSQL As String
		Dim asList As New List(Of String)
		' Builds the SET list as in the ParamArray overload above; the caller's connection must be
		' open and is not closed here.
		Try
			' Prepare SQL UPDATE string
			For Each spParam As SqlParameter In aspParams
				' Parameter must start with "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					' Wrapped by the catch below like any other failure.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			sbSQL = "UPDATE [SpotlessItems] SET " & String.Join(", ", asList.ToArray) & " WHERE [SpotlessItemID] = @SpotlessItemID"

			' Create the command
			Using cmCommand As New SqlCommand(sbSQL, scConnection)
				cmCommand.CommandTimeout = 15

				' Add the parameter values
				cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
				' Parameters passed here become part of this command's collection; reuse them in
				' another command only as new instances.
				cmCommand.Parameters.AddRange(aspParams)

				' Execute the command
				cmCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="scConnection">Connection to database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="guidSpotlessItemID">Unique identifier for record</param>
	''' <param name="strDeliveryDate">Value for DeliveryDate</param>
	''' <param name="strSupplierPartID">Value for SupplierPartID</param>
	''' <param name="strQuantity">Value for Quantity</param>
	''' <param name="strUnitPrice">Value for UnitPrice</param>
	''' <param name="strDescription">Value for Description</param>
	''' <param name="strUnitOfMeasure">Value for UnitOfMeasure</param>
	''' <param name="strDomain">Value for Domain</param>
	''' <param name="strItemAction">Value for ItemAction</param>
	''' <param name="strItemCategory">Value for ItemCategory</param>
	''' <param name="strPriceUnit">Value for PriceUnit</param>
	''' <param name="strItemValue">Value for ItemValue</param>
	''' <param name="strBuyerPartID">Value for BuyerPartID</param>
	''' <param name="guidSpotlessRequestID">Value for SpotlessRequestID</param>
	''' <param name="dtCreated">Value for Created</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
					 ByVal stTransaction As SqlTransaction, _
					 ByVal guidSpotlessItemID As Guid, _
					 ByVal strDeliveryDate As String, _
					 ByVal strSupplierPartID As String, _
					 ByVal strQuantity As String, _
					 ByVal strUnitPrice As String, _
					 ByVal strDescription As String, _
					 ByVal strUnitOfMeasure As String, _
					 ByVal strDomain As String, _
					 ByVal strItemAction As String, _
					 ByVal strItemCategory As String, _
					 ByVal strPriceUnit As String, _
					 ByVal strItemValue As String, _
					 ByVal strBuyerPartID As String, _
					 ByVal guidSpotlessRequestID As Guid, _
					 ByVal dtCreated As Date)
		' stTransaction must belong to scConnection. This method never commits or rolls back; the
		' caller decides the outcome of the transaction after any failure.
		Try
			Dim sbSQL As String = _
				"UPDATE [SpotlessItems] SET [DeliveryDate] = @DeliveryDate, [SupplierPartID] = @SupplierPartID, [Quantity] = @Quantity, [UnitPrice] = @UnitPrice, [Description] = @Description, [UnitOfMeasure] = @UnitOfMeasure, [Domain] = @Domain, [ItemAction] = @ItemAction, [ItemCategory] = @ItemCategory, [PriceUnit] = @PriceUnit, [ItemValue] = @ItemValue, [BuyerPartID] = @BuyerPartID, [SpotlessRequestID] = @SpotlessRequestID, [Created] = @Created WHERE [SpotlessItemID] = @SpotlessItemID"

			' Create the command
			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				' Add the parameter values
				cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
				' A Nothing string leaves the parameter without a value and execution fails.
				cmCommand.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
				cmCommand.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
				cmCommand.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
				cmCommand.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
				cmCommand.Parameters.Add("@Description", SqlDbType.NVarChar).Value = strDescription
				cmCommand.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
				cmCommand.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = strDomain
				cmCommand.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
				cmCommand.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
				cmCommand.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
				cmCommand.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
				cmCommand.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
				cmCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
				' An unassigned Date lies outside the SQL Server datetime range and raises an
				' error.
				cmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated

				' Execute the command
				cmCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="scConnection">Connection to database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="drRow">Data row</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal drRow As clsRalbetoDrSpotlessItems)
		' Row-based update inside the caller's transaction; stTransaction must belong to
		' scConnection, and commit or rollback stays with the caller.
		Try
			Dim sbSQL As String = _
				"UPDATE [SpotlessItems] SET [DeliveryDate] = @DeliveryDate, [SupplierPartID] = @SupplierPartID, [Quantity] = @Quantity, [UnitPrice] = @UnitPrice, [Description] = @Description, [UnitOfMeasure] = @UnitOfMeasure, [Domain] = @Domain, [ItemAction] = @ItemAction, [ItemCategory] = @ItemCategory, [PriceUnit] = @PriceUnit, [ItemValue] = @ItemValue, [BuyerPartID] = @BuyerPartID, [SpotlessRequestID] = @SpotlessRequestID, [Created] = @Created WHERE [SpotlessItemID] = @SpotlessItemID"

			' Create the command
			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				' Add the parameter values
				cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessItemID)
				' DBNull fields in the row are written as SQL NULL.
				cmCommand.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow(FieldNameDeliveryDate)
				cmCommand.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow(FieldNameSupplierPartID)
				cmCommand.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = drRow(FieldNameQuantity)
				cmCommand.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow(FieldNameUnitPrice)
				cmCommand.Parameters.Add("@Description", SqlDbType.NVarChar).Value = drRow(FieldNameDescription)
				cmCommand.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasure)
				cmCommand.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = drRow(FieldNameDomain)
				cmCommand.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = drRow(FieldNameItemAction)
				cmCommand.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow(FieldNameItemCategory)
				cmCommand.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow(FieldNamePriceUnit)
				cmCommand.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = drRow(FieldNameItemValue)
				cmCommand.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow(FieldNameBuyerPartID)
				cmCommand.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpotlessRequestID)
				cmCommand.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow(FieldNameCreated)

				' Execute the command
				cmCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the table.
	''' </summary>
	''' <param name="scConnection">Connection to database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="guidSpotlessItemID">Unique identifier for record</param>
	''' <param name="aspParams">Parameters (in "column name", "value" format; e.g., "@MyColumn", "ValueToSet")</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
			 ByVal stTransaction As SqlTransaction, _
			 ByVal guidSpotlessItemID As Guid, _
			 ByVal ParamArray aspParams() As SqlParameter)
		Dim sbSQL As String
		Dim asList As New List(Of String)
		' Column-subset update inside the caller's transaction; the SET list is built from the
		' parameter names as in the overloads above.
		Try
			' Prepare SQL UPDATE string
			For Each spParam As SqlParameter In aspParams
				' Parameter must start with "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					' Wrapped by the catch below, so the caller sees this text after the Update
					' prefix.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			sbSQL = "UPDATE [SpotlessItems] SET " & String.Join(", ", asList.ToArray) & " WHERE [SpotlessItemID] = @SpotlessItemID"

			' Create the command
			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				' Add the parameter values
				cmCommand.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
				' The caller's parameters join this command's collection and cannot be added to
				' another collection while held here.
				cmCommand.Parameters.AddRange(aspParams)

				' Execute the command
				cmCommand.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

#End Region


#Region "SELECT"

	''' <summary>
	''' Returns a data row object filled with the record's data from the table.
	''' </summary>
	''' <returns>Data row object if record found; otherwise Nothing</returns>
	Friend Shared Function GetDataRow() As clsRalbetoDrSpotlessItems
		' The query has no WHERE or ORDER BY, so the row returned is whichever the server yields
		' first, and every row is loaded to keep one. An empty table returns Nothing.
		Dim drSpotlessItem As clsRalbetoDrSpotlessItems = Nothing
		Try
			Dim sbSQL As String = _
				"SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"
			Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
				cnDatabase.Open()
				Using cmCommand As New SqlCommand(sbSQL, cnDatabase)
					' Seconds; a timeout surfaces as the wrapped ApplicationException below.
					cmCommand.CommandTimeout = 15
					Using daAdapter As New SqlDataAdapter(cmCommand)
						Using dtSpotlessItems As New clsRalbetoDtSpotlessItems
							daAdapter.Fill(dtSpotlessItems)
							' The cast requires the typed table's rows to be
							' clsRalbetoDrSpotlessItems; any other row type throws
							' InvalidCastException, which is wrapped below.
							If dtSpotlessItems.Rows.Count > 0 Then drSpotlessItem = DirectCast(dtSpotlessItems.Rows(0), clsRalbetoDrSpotlessItems)
						End Using
					End Using
				End Using
				cnDatabase.Close()
			End Using
		Catch ex As ThreadAbortException
			' Rethrown unwrapped so a thread abort is not reported as a data error.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & ex.Message, ex)
		End Try
		Return drSpotlessItem
	End Function

#End Region

End Class
