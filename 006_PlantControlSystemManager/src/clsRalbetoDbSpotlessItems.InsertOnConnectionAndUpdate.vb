Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems
#Region " Table Properties "

#Region " SpotlessItems "

#End Region

#End Region

#Region " SpotlessItems Insert "
#Region " SpotlessItems Insert Function Auto "

	#Region " SpotlessItems InsertAutoKeys Command "

	''' <summary>
	''' Inserts the row under a new key generated here, on a connection the caller has already
	''' opened and will close. This overload sets no transaction, so it cannot run on a connection
	''' with a pending local transaction; SqlClient refuses such a command. Use the overload that
	''' takes the transaction instead.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
		ByVal drRow As clsRalbetoDbSpotlessItems.clsRalbetoDrSpotlessItems)
		' Both catch clauses below cover everything in this block, from building the command to
		' running it. A closed connection, a timeout and an error raised by the server all reach
		' the caller the same way.
		Try
			' All fifteen columns are listed by name and every value travels as a parameter. The
			' column order in the table therefore does not matter, and no row value is ever
			' spliced into the SQL text. The same text appears in each insert here, and the update
			' below uses the same column names.
			Const strInsertCommand As String = "INSERT INTO [SpotlessItems] ([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, @PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"
            ' Declared before the Using so it is in scope where the parameter is created. It is
            ' used only to set the key value.
            Dim parSpotlessItemID As SqlParameter
            ' The key is made on the client, so the insert needs no round trip to read it back.
            ' The same value is written into the row once the insert succeeds.
            Dim guidSpotlessItemID As Guid = Guid.NewGuid()
            ' The Using disposes the command on every path, but the connection belongs to the
            ' caller and stays open. The connection must already be open: on a closed one
            ' ExecuteNonQuery throws InvalidOperationException, which the general catch wraps.
            Using cmdInsert As SqlCommand = New SqlCommand(strInsertCommand, scConnection)
                ' Fifteen seconds instead of the SqlClient default of thirty. A timeout surfaces
                ' as a SqlException and is wrapped like any other failure below.
                cmdInsert.CommandTimeout = 15
                ' Typed UniqueIdentifier, so the Guid is sent as a native value rather than as
                ' text.
                parSpotlessItemID = cmdInsert.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier)
                parSpotlessItemID.Value = guidSpotlessItemID
                ' Parameters are bound by name, so the order of the Add calls does not matter.
                ' NVarChar parameters are given no size, so each one is sized from the value it
                ' holds. A DBNull in the row is sent as NULL.
                cmdInsert.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDeliveryDate)
                cmdInsert.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSupplierPartID)
                ' Quantity is bound as NVarChar, like the prices and the delivery date. Whatever
                ' the row holds is passed as text, with no numeric check here.
                cmdInsert.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameQuantity)
                cmdInsert.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitPrice)
                cmdInsert.Parameters.Add("@Description", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDescription)
                cmdInsert.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitOfMeasure)
                cmdInsert.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDomain)
                cmdInsert.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemAction)
                cmdInsert.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemCategory)
                cmdInsert.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePriceUnit)
                cmdInsert.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemValue)
                cmdInsert.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBuyerPartID)
                ' A DBNull in the row's request key is sent as NULL. Whether the table accepts
                ' that is decided by the server, not here.
                cmdInsert.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessRequestID)
                ' SqlDbType.DateTime covers only the years 1753 through 9999. A row holding
                ' DateTime.MinValue (year 1) makes the execute throw a SqlDateTime overflow, which
                ' arrives wrapped by the catch below.
                cmdInsert.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                ' The count of affected rows returned here is not read. Success is judged only by
                ' the absence of an exception, and any error the server raises comes back as a
                ' SqlException.
                cmdInsert.ExecuteNonQuery()
                ' This runs only after ExecuteNonQuery returns. If the insert fails, the row keeps
                ' its previous key and never holds a key that is not in the table.
                drRow.Item(FieldNameSpotlessItemID) = guidSpotlessItemID
            End Using
		Catch ex As ThreadAbortException
			' Rethrown as it is, so an abort is never hidden inside an ApplicationException. VB
			' tests Catch clauses in order, so this clause has to stay above the general one,
			' which would otherwise catch the abort first.
			Throw
		Catch ex As Exception
			' The wrapper keeps the original exception as InnerException, so callers can still
			' read SqlException details, such as the error number, from there. The message is the
			' method name followed by the original message.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.InsertAutoKeys: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

#End Region

#Region " SpotlessItems Insert Function Manual "

	#Region " SpotlessItems InsertManualKeys Command "

	''' <summary>
	''' Inserts the row under the key it already holds, on a connection the caller has opened and
	''' will close. No transaction is set, so a connection with a pending local transaction rejects
	''' this command, as with the InsertAutoKeys overload above. The row is only read.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
		ByVal drRow As clsRalbetoDbSpotlessItems.clsRalbetoDrSpotlessItems)
		' Same structure as InsertAutoKeys above, minus the key generation and the write-back to
		' the row.
		Try
			Const strInsertCommand As String = "INSERT INTO [SpotlessItems] ([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, @PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"
			' Built with the two-argument constructor, so the command carries no transaction.
			Using cmdInsert As SqlCommand = New SqlCommand(strInsertCommand, scConnection)
				cmdInsert.CommandTimeout = 15
                ' The key is read from the row instead of generated. If the row holds DBNull
                ' there, NULL is sent as the key, and the table's definition decides whether the
                ' insert succeeds.
                cmdInsert.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessItemID)
                cmdInsert.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDeliveryDate)
                cmdInsert.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSupplierPartID)
                cmdInsert.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameQuantity)
                cmdInsert.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitPrice)
                cmdInsert.Parameters.Add("@Description", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDescription)
                cmdInsert.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitOfMeasure)
                cmdInsert.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDomain)
                cmdInsert.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemAction)
                cmdInsert.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemCategory)
                cmdInsert.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePriceUnit)
                cmdInsert.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemValue)
                cmdInsert.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBuyerPartID)
                cmdInsert.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessRequestID)
                cmdInsert.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                ' Nothing is written back afterwards, because the key used for the insert came
                ' from the row itself.
                cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			' Same abort passthrough as in InsertAutoKeys.
			Throw
		Catch ex As Exception
			' Wrapped the same way as the other inserts, with the original failure kept as
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region
#End Region

#End Region

#Region " SpotlessItems Insert Procedures "
#Region " SpotlessItems Insert Procedure Auto "

	''' <summary>
	''' Inserts one line from loose values inside the caller's transaction and returns the key it
	''' generated. Quantity, prices and dates are passed as text and stored as given, without
	''' parsing here.
	''' </summary>
	Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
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
        ByVal dtCreated As DateTime) _
        As Guid
		' Declared outside the Try so the Return after End Try can reach it. Control gets there
		' only when no exception has left the block.
		Dim guidSpotlessItemID As Guid
		Try
			Const strInsertCommand As String = "INSERT INTO [SpotlessItems] ([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, @PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"
			Dim parSpotlessItemID As SqlParameter
			' The key is assigned before the command runs, but the Return below is reached only if
			' the insert succeeds. On failure the caller gets an exception and no key.
			guidSpotlessItemID = Guid.NewGuid()
            ' The transaction must belong to scConnection. A command given another connection's
            ' transaction fails when it executes.
            Using cmdInsert As SqlCommand = New SqlCommand(strInsertCommand, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                ' Added first and kept in parSpotlessItemID, then given the key generated just
                ' above.
                parSpotlessItemID = cmdInsert.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier)
                parSpotlessItemID.Value = guidSpotlessItemID
                ' Every text argument goes in unchanged. A String argument that is Nothing leaves
                ' the parameter's Value as Nothing, which SqlClient treats as not supplied. The
                ' server then rejects the command and the caller gets the wrapped error, not a
                ' NULL column.
                cmdInsert.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
                cmdInsert.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
                cmdInsert.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
                cmdInsert.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
                cmdInsert.Parameters.Add("@Description", SqlDbType.NVarChar).Value = strDescription
                cmdInsert.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
                cmdInsert.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = strDomain
                cmdInsert.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
                cmdInsert.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
                cmdInsert.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
                cmdInsert.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
                cmdInsert.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
                ' Guid and DateTime are value types, so the request key and the creation time
                ' always carry a value here. NULL cannot be stored in those two columns through
                ' this overload.
                cmdInsert.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                ' The same 1753 to 9999 range applies to dtCreated. A DateTime variable that was
                ' never assigned holds DateTime.MinValue and fails the insert.
                cmdInsert.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                ' Runs inside stTransaction, so the new line becomes permanent only when the
                ' caller commits. A rollback removes it even though this function has already
                ' returned its key.
                cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			' On this path nothing is returned, and the generated key is lost with the local
			' variable.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
		End Try
		' The caller needs this value to refer to the new line, for example when adding more lines
		' under the same request in the same transaction.
		Return guidSpotlessItemID
	End Function

	#Region " SpotlessItems Insert Command "

    ''' <summary>
    ''' Same as the function above, except the caller supplies the key. Nothing is returned, because
    ''' the key is already known.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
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
        ByVal dtCreated As DateTime)

        ' No key is generated here. guidSpotlessItemID goes into the insert exactly as the caller
        ' passed it, and the rest matches the function above parameter for parameter.
        Try
            Const strInsertCommand As String = "INSERT INTO [SpotlessItems] ([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, @PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"
            ' Bound to the caller's transaction, like the function above. Commit and rollback are
            ' left to the caller.
            Using cmdInsert As SqlCommand = New SqlCommand(strInsertCommand, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                cmdInsert.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
                cmdInsert.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
                cmdInsert.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
                cmdInsert.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
                cmdInsert.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
                cmdInsert.Parameters.Add("@Description", SqlDbType.NVarChar).Value = strDescription
                cmdInsert.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
                cmdInsert.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = strDomain
                cmdInsert.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
                cmdInsert.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
                cmdInsert.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
                cmdInsert.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
                cmdInsert.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
                cmdInsert.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                cmdInsert.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			' Failures come back as an ApplicationException carrying the original as
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

	#Region " SpotlessItems InsertAutoKeys Command "

	''' <summary>
	''' Row-based insert with a generated key, enlisted in the caller's transaction. The key is
	''' written to the row after the command succeeds. If the transaction is later rolled back, the
	''' row still holds a key that is no longer in the table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal drRow As clsRalbetoDbSpotlessItems.clsRalbetoDrSpotlessItems)
		Try
			' Same statement text as the other inserts, and the same fifteen parameters follow.
			Const strInsertCommand As String = "INSERT INTO [SpotlessItems] ([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, @PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"
            Dim parSpotlessItemID As SqlParameter
            ' A new key is drawn on every call. Retrying the same row after a failure therefore
            ' inserts under a different key than the first attempt used.
            Dim guidSpotlessItemID As Guid = Guid.NewGuid()

            ' Passing the transaction is what lets this overload run on a connection with a
            ' pending local transaction, unlike the two-argument InsertAutoKeys.
            Using cmdInsert As SqlCommand = New SqlCommand(strInsertCommand, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                parSpotlessItemID = cmdInsert.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier)
                parSpotlessItemID.Value = guidSpotlessItemID
                cmdInsert.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDeliveryDate)
                cmdInsert.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSupplierPartID)
                cmdInsert.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameQuantity)
                cmdInsert.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitPrice)
                cmdInsert.Parameters.Add("@Description", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDescription)
                cmdInsert.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitOfMeasure)
                cmdInsert.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDomain)
                cmdInsert.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemAction)
                cmdInsert.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemCategory)
                cmdInsert.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePriceUnit)
                cmdInsert.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemValue)
                cmdInsert.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBuyerPartID)
                cmdInsert.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessRequestID)
                cmdInsert.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                ' If this throws, control jumps to the catch and the assignment below is never
                ' reached, so the row keeps whatever key it held before.
                cmdInsert.ExecuteNonQuery()
                ' Set only after a successful ExecuteNonQuery, the same as the non-transactional
                ' overload.
                drRow.Item(FieldNameSpotlessItemID) = guidSpotlessItemID
			End Using
		Catch ex As ThreadAbortException
			' Aborts pass through unwrapped, as in every method here.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.InsertAutoKeys: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

	#Region " SpotlessItems InsertManual Command "

	''' <summary>
	''' Row-based insert under the key already in the row, enlisted in the caller's transaction. The
	''' row is not modified.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal drRow As clsRalbetoDbSpotlessItems.clsRalbetoDrSpotlessItems)
		Try
			Const strInsertCommand As String = "INSERT INTO [SpotlessItems] ([SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created]) VALUES (@SpotlessItemID, @DeliveryDate, @SupplierPartID, @Quantity, @UnitPrice, @Description, @UnitOfMeasure, @Domain, @ItemAction, @ItemCategory, @PriceUnit, @ItemValue, @BuyerPartID, @SpotlessRequestID, @Created)"
			' Transaction-enlisted counterpart of the two-argument InsertManualKeys. The
			' parameters and where each value comes from are the same.
			Using cmdInsert As SqlCommand = New SqlCommand(strInsertCommand, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 15
                ' The row's current key is used as it is. After a successful InsertAutoKeys the
                ' row holds the key written there, so passing that row here again targets a key
                ' that was already inserted.
                cmdInsert.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessItemID)
                cmdInsert.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDeliveryDate)
                cmdInsert.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSupplierPartID)
                cmdInsert.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = drRow.Item(FieldNameQuantity)
                cmdInsert.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitPrice)
                cmdInsert.Parameters.Add("@Description", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDescription)
                cmdInsert.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = drRow.Item(FieldNameUnitOfMeasure)
                cmdInsert.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDomain)
                cmdInsert.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemAction)
                cmdInsert.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemCategory)
                cmdInsert.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePriceUnit)
                cmdInsert.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = drRow.Item(FieldNameItemValue)
                cmdInsert.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBuyerPartID)
                cmdInsert.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSpotlessRequestID)
                cmdInsert.Parameters.Add("@Created", SqlDbType.DateTime).Value = drRow.Item(FieldNameCreated)
                ' Becomes permanent only when the caller commits stTransaction, and is undone by a
                ' rollback.
                cmdInsert.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped with the original exception kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Insert: Error inserting record to table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

#End Region

#End Region

	#Region " SpotlessItems Update Procedure "

	#Region " SpotlessItems Update Command "

	''' <summary>
	''' Overwrites every non-key column of the matching line with the values given. A caller that
	''' wants to change one field must pass the current values of all the others, or those columns
	''' are replaced. Unlike the inserts, it takes no connection or transaction.
	''' </summary>
	Friend Shared Sub Update( _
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
	 ByVal dtCreated As DateTime)
		' Opening, executing and closing all happen inside the Try, so a failed Open is reported
		' as an update error, just like a failed statement.
		Try
			' The WHERE clause matches on the key alone. If no line has that key, the statement
			' affects zero rows and no error is raised, because the count from ExecuteNonQuery is
			' not checked.
			Const strUpdateCommand As String = "UPDATE [SpotlessItems] SET [DeliveryDate] = @DeliveryDate, [SupplierPartID] = @SupplierPartID, [Quantity] = @Quantity, [UnitPrice] = @UnitPrice, [Description] = @Description, [UnitOfMeasure] = @UnitOfMeasure, [Domain] = @Domain, [ItemAction] = @ItemAction, [ItemCategory] = @ItemCategory, [PriceUnit] = @PriceUnit, [ItemValue] = @ItemValue, [BuyerPartID] = @BuyerPartID, [SpotlessRequestID] = @SpotlessRequestID, [Created] = @Created WHERE [SpotlessItemID] = @SpotlessItemID"
            ' Unlike the inserts, this opens its own connection from the global connection string.
            ' It therefore never takes part in a caller's transaction and cannot see that
            ' transaction's uncommitted inserts.
            Using ConnectionRalbeto As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' A connection is opened on every call. With SqlClient's default pooling, the
                ' physical connection is usually reused rather than created anew.
                ConnectionRalbeto.Open()
                ' No transaction is given, so the update is committed on its own as soon as it
                ' executes.
                Using CommandRalbeto As SqlCommand = New SqlCommand(strUpdateCommand, ConnectionRalbeto)
                    ' Same fifteen-second limit as the inserts.
                    CommandRalbeto.CommandTimeout = 15
                    ' The key is bound only for the WHERE clause. It is not in the SET list, so
                    ' the line always keeps its key.
                    CommandRalbeto.Parameters.Add("@SpotlessItemID", SqlDbType.UniqueIdentifier).Value = guidSpotlessItemID
                    ' The same rule for Nothing holds as in the inserts: a Nothing string counts
                    ' as not supplied, and the server rejects the statement.
                    CommandRalbeto.Parameters.Add("@DeliveryDate", SqlDbType.NVarChar).Value = strDeliveryDate
                    CommandRalbeto.Parameters.Add("@SupplierPartID", SqlDbType.NVarChar).Value = strSupplierPartID
                    CommandRalbeto.Parameters.Add("@Quantity", SqlDbType.NVarChar).Value = strQuantity
                    CommandRalbeto.Parameters.Add("@UnitPrice", SqlDbType.NVarChar).Value = strUnitPrice
                    CommandRalbeto.Parameters.Add("@Description", SqlDbType.NVarChar).Value = strDescription
                    CommandRalbeto.Parameters.Add("@UnitOfMeasure", SqlDbType.NVarChar).Value = strUnitOfMeasure
                    CommandRalbeto.Parameters.Add("@Domain", SqlDbType.NVarChar).Value = strDomain
                    CommandRalbeto.Parameters.Add("@ItemAction", SqlDbType.NVarChar).Value = strItemAction
                    CommandRalbeto.Parameters.Add("@ItemCategory", SqlDbType.NVarChar).Value = strItemCategory
                    CommandRalbeto.Parameters.Add("@PriceUnit", SqlDbType.NVarChar).Value = strPriceUnit
                    CommandRalbeto.Parameters.Add("@ItemValue", SqlDbType.NVarChar).Value = strItemValue
                    CommandRalbeto.Parameters.Add("@BuyerPartID", SqlDbType.NVarChar).Value = strBuyerPartID
                    CommandRalbeto.Parameters.Add("@SpotlessRequestID", SqlDbType.UniqueIdentifier).Value = guidSpotlessRequestID
                    CommandRalbeto.Parameters.Add("@Created", SqlDbType.DateTime).Value = dtCreated
                    ' Executes as a single autocommit statement on this method's private
                    ' connection.
                    CommandRalbeto.ExecuteNonQuery()
                End Using
                ' Closed explicitly on the success path. On an exception this line is skipped, but
                ' End Using disposes the connection, which closes it as well.
                ConnectionRalbeto.Close()
            End Using
		Catch ex As ThreadAbortException
			' Aborts pass through unwrapped, as in the inserts.
			Throw
		Catch ex As Exception
			' The failure is wrapped with the method name, and the original exception is kept as
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbSpotlessItems.Update: Error updating record in table ""SpotlessItems"": " & ex.Message, ex)
		End Try
	End Sub

	#End Region

	#End Region
End Class
