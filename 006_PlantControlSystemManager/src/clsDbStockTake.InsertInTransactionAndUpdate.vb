' Writes rows of the StockTake table through parameterized SQL commands. InsertManualKeys inserts
' all 19 columns, key included, on a connection and transaction the caller owns. The Update
' overloads change the row whose fldStockTakeID matches. Three of them write every non-key column:
' two open their own connection and take either typed arguments or a clsDrStockTake row read
' through the field-name constants, and one takes typed arguments on the caller's already open
' connection. A fourth builds its SET clause from caller-supplied SqlParameter objects; every
' method rethrows thread aborts and wraps other failures in ApplicationException.
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbStockTake
	'-----------------------------------------------------------------------------------------------------------------------------------------------------

	'=====================================================================================================================================================
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsDbStockTake.clsDrStockTake)

		' The column list and the VALUES list name the same 19 fields in the same order,
		' fldStockTakeID included, so the key value comes from the row and is not generated by the
		' database; a new column must be added to both lists and given a matching parameter below.
		Dim strSqlInsert As String
		' insert the record

		Try
			' specify the insert statement
			strSqlInsert = _
			 "INSERT INTO [StockTake] (" & _
				"[fldStockTakeID], " & _
				"[fldStockTakeProductDescription], " & _
				"[fldStockTakeProductPackage], " & _
				"[fldStockTakeProductWeight], " & _
				"[fldStockTakeProductQty], " & _
				"[fldStockTakeProductCode], " & _
				"[fldStockTakeProductBarCode], " & _
				"[fldStockTakeGrade], " & _
				"[fldStockTakeBBD], " & _
				"[fldStockTakeEAN], " & _
				"[fldStockTakeProductPrice], " & _
				"[fldStockTakeProductType], " & _
				"[fldStockTakeProductQtyCurrent], " & _
				"[fldStockTakeProductWeightCurrent], " & _
				"[fldStockTakeProductSpecie], " & _
				"[fldStockTakeDate], " & _
				"[fldStockTakeSerial], " & _
				"[fldStockTakeLocationID], " & _
				"[StockTakeScannedCode]" & _
				") VALUES (" & _
				"@fldStockTakeID, " & _
				"@fldStockTakeProductDescription, " & _
				"@fldStockTakeProductPackage, " & _
				"@fldStockTakeProductWeight, " & _
				"@fldStockTakeProductQty, " & _
				"@fldStockTakeProductCode, " & _
				"@fldStockTakeProductBarCode, " & _
				"@fldStockTakeGrade, " & _
				"@fldStockTakeBBD, " & _
				"@fldStockTakeEAN, " & _
				"@fldStockTakeProductPrice, " & _
				"@fldStockTakeProductType, " & _
				"@fldStockTakeProductQtyCurrent, " & _
				"@fldStockTakeProductWeightCurrent, " & _
				"@fldStockTakeProductSpecie, " & _
				"@fldStockTakeDate, " & _
				"@fldStockTakeSerial, " & _
				"@fldStockTakeLocationID, " & _
				"@StockTakeScannedCode" & _
				")"

			' execute the insert command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSqlInsert, scConnection, stTransaction)

				' force a CommandTimeout (in seconds)
				cmdToExecute.CommandTimeout = 30

				' create the parameters and bind them to the data
				cmdToExecute.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeID)
				' Each value is read from the row by its field-name constant and bound as
				' returned, with no conversion of Nothing to DBNull.Value as the argument-based
				' overloads do. No Size is set, so SqlClient sizes each VarChar parameter from the
				' value it carries.
				cmdToExecute.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductDescription)
				cmdToExecute.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductPackage)
				' Weight, price and current weight are sent as Money, which SQL Server holds to
				' four decimal places.
				cmdToExecute.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeight)
				cmdToExecute.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQty)
				cmdToExecute.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductCode)
				cmdToExecute.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductBarCode)
				cmdToExecute.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeGrade)
				' BBD and the stock-take date are DateTime, so their values must lie within the
				' SQL datetime range, which starts in 1753; an earlier date such as Date.MinValue
				' fails when the command runs and is wrapped below.
				cmdToExecute.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeBBD)
				cmdToExecute.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeEAN)
				cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductPrice)
				cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductType)
				cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQtyCurrent)
				cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeightCurrent)
				cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductSpecie)
				cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeDate)
				cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeSerial)
				cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeLocationID)
				' Only the scanned code is NVarChar and so keeps Unicode text; the VarChar fields
				' carry non-Unicode text.
				cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow(FieldNameStockTakeScannedCode)
				' execute the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch exp As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not buried inside the
			' ApplicationException built by the general handler.
			Throw
		Catch excError As Exception
			' Any other failure, such as a constraint violation or a timeout, is rethrown as
			' ApplicationException with the original as InnerException; nothing here commits or
			' rolls back, so the transaction is left entirely to the caller.
			Throw New ApplicationException( _
			 "clsDbStockTake.Insert: Error inserting record to table ""StockTake"": " & _
			 excError.Message, excError)
		End Try

	End Sub


	'=====================================================================================================================================================
	''' <summary>
	''' Update the table dbo.StockTake using the supplied parameter values.
	''' </summary>
	''' <remarks>
	''' Data source: <c>dbo.StockTake</c>
	''' </remarks>
	''' <param name="lngfldStockTakeID">The value for column [StockTake].[fldStockTakeID] 
	''' of type [bigint]. <b>Key parameter.</b></param>
	''' <param name="strfldStockTakeProductDescription">The value for column [StockTake].[fldStockTakeProductDescription] 
	''' of type [varchar]. </param>
	''' <param name="strfldStockTakeProductPackage">The value for column [StockTake].[fldStockTakeProductPackage] 
	''' of type [varchar]. </param>
	''' <param name="decfldStockTakeProductWeight">The value for column [StockTake].[fldStockTakeProductWeight] 
	''' of type [money]. </param>
	''' <param name="intfldStockTakeProductQty">The value for column [StockTake].[fldStockTakeProductQty] 
	''' of type [int]. </param>
	''' <param name="strfldStockTakeProductCode">The value for column [StockTake].[fldStockTakeProductCode] 
	''' of type [varchar]. </param>
	''' <param name="strfldStockTakeProductBarCode">The value for column [StockTake].[fldStockTakeProductBarCode] 
	''' of type [varchar]. </param>
	''' <param name="strfldStockTakeGrade">The value for column [StockTake].[fldStockTakeGrade] 
	''' of type [varchar]. </param>
	''' <param name="dtfldStockTakeBBD">The value for column [StockTake].[fldStockTakeBBD] 
	''' of type [datetime]. </param>
	''' <param name="lngfldStockTakeEAN">The value for column [StockTake].[fldStockTakeEAN] 
	''' of type [bigint]. </param>
	''' <param name="decfldStockTakeProductPrice">The value for column [StockTake].[fldStockTakeProductPrice] 
	''' of type [money]. </param>
	''' <param name="strfldStockTakeProductType">The value for column [StockTake].[fldStockTakeProductType] 
	''' of type [varchar]. </param>
	''' <param name="intfldStockTakeProductQtyCurrent">The value for column [StockTake].[fldStockTakeProductQtyCurrent] 
	''' of type [int]. </param>
	''' <param name="decfldStockTakeProductWeightCurrent">The value for column [StockTake].[fldStockTakeProductWeightCurrent] 
	''' of type [money]. </param>
	''' <param name="strfldStockTakeProductSpecie">The value for column [StockTake].[fldStockTakeProductSpecie] 
	''' of type [varchar]. </param>
	''' <param name="dtfldStockTakeDate">The value for column [StockTake].[fldStockTakeDate] 
	''' of type [datetime]. </param>
	''' <param name="lngfldStockTakeSerial">The value for column [StockTake].[fldStockTakeSerial] 
	''' of type [bigint]. </param>
	''' <param name="lngfldStockTakeLocationID">The value for column [StockTake].[fldStockTakeLocationID] 
	''' of type [bigint]. </param>
	''' <param name="strStockTakeScannedCode">The value for column [StockTake].[StockTakeScannedCode] 
	''' of type [nvarchar]. </param>
	Friend Shared Overloads Sub Update( _
	 ByVal lngfldStockTakeID As Long, _
	 ByVal strfldStockTakeProductDescription As String, _
	 ByVal strfldStockTakeProductPackage As String, _
	 ByVal decfldStockTakeProductWeight As Decimal, _
	 ByVal intfldStockTakeProductQty As Integer, _
	 ByVal strfldStockTakeProductCode As String, _
	 ByVal strfldStockTakeProductBarCode As String, _
	 ByVal strfldStockTakeGrade As String, _
	 ByVal dtfldStockTakeBBD As Date, _
	 ByVal lngfldStockTakeEAN As Long, _
	 ByVal decfldStockTakeProductPrice As Decimal?, _
	 ByVal strfldStockTakeProductType As String, _
	 ByVal intfldStockTakeProductQtyCurrent As Integer?, _
	 ByVal decfldStockTakeProductWeightCurrent As Decimal?, _
	 ByVal strfldStockTakeProductSpecie As String, _
	 ByVal dtfldStockTakeDate As Date?, _
	 ByVal lngfldStockTakeSerial As Long?, _
	 ByVal lngfldStockTakeLocationID As Long?, _
	 ByVal strStockTakeScannedCode As String)

		' The SET clause covers every column except fldStockTakeID, which appears only in the
		' WHERE clause, so the key of a row never changes. An ID that matches no row updates
		' nothing and raises no error, because the row count from ExecuteNonQuery is not read.
		Dim strSqlUpdate As String
		' update the record

		Try
			' specify the update statement
			strSqlUpdate = _
			 "UPDATE [StockTake] " & _
			 "SET [fldStockTakeProductDescription] = @fldStockTakeProductDescription, [fldStockTakeProductPackage] = @fldStockTakeProductPackage, " & _
				"[fldStockTakeProductWeight] = @fldStockTakeProductWeight, [fldStockTakeProductQty] = @fldStockTakeProductQty, " & _
				"[fldStockTakeProductCode] = @fldStockTakeProductCode, [fldStockTakeProductBarCode] = @fldStockTakeProductBarCode, " & _
				"[fldStockTakeGrade] = @fldStockTakeGrade, [fldStockTakeBBD] = @fldStockTakeBBD, " & _
				"[fldStockTakeEAN] = @fldStockTakeEAN, [fldStockTakeProductPrice] = @fldStockTakeProductPrice, " & _
				"[fldStockTakeProductType] = @fldStockTakeProductType, " & _
				"[fldStockTakeProductQtyCurrent] = @fldStockTakeProductQtyCurrent, " & _
				"[fldStockTakeProductWeightCurrent] = @fldStockTakeProductWeightCurrent, " & _
				"[fldStockTakeProductSpecie] = @fldStockTakeProductSpecie, [fldStockTakeDate] = @fldStockTakeDate, " & _
				"[fldStockTakeSerial] = @fldStockTakeSerial, [fldStockTakeLocationID] = @fldStockTakeLocationID, " & _
				"[StockTakeScannedCode] = @StockTakeScannedCode" & _
			 " WHERE [fldStockTakeID] = @fldStockTakeID"

			' A new connection is opened from Connection.PcsConnectionString for this one
			' statement, so the update runs on its own and cannot join a caller's transaction;
			' Using disposes the connection even when the command throws.
			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				' open the connection
				scConnection.Open()

				' execute the update command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection)

					' force a CommandTimeout (in seconds)
					cmdToExecute.CommandTimeout = 30

					' create the parameters and bind them to the function arguments
					cmdToExecute.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
					' From description through EAN the arguments are bound as passed: weight,
					' quantity, BBD and EAN are non-nullable, so they always send a value, and a
					' string of Nothing is not converted to DBNull.Value here.
					cmdToExecute.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
					cmdToExecute.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
					cmdToExecute.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
					cmdToExecute.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
					cmdToExecute.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
					cmdToExecute.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
					cmdToExecute.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
					' dtfldStockTakeBBD is a non-nullable Date, so an unset value arrives as
					' Date.MinValue, which lies before the SQL datetime range and makes the
					' command fail.
					cmdToExecute.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
					cmdToExecute.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
					' From price onward each nullable argument is tested: Nothing, meaning
					' HasValue is False, becomes DBNull.Value so the column is set to SQL NULL,
					' while a present value is sent unwrapped. For example, a price of Nothing
					' writes NULL and a price of 2.5 writes 2.5.
					If decfldStockTakeProductPrice Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
					End If
					' Strings get the same test, but an empty string is not Nothing, so it is
					' stored as an empty VarChar rather than NULL.
					If strfldStockTakeProductType Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
					End If
					If intfldStockTakeProductQtyCurrent Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
					End If
					If decfldStockTakeProductWeightCurrent Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
					End If
					If strfldStockTakeProductSpecie Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
					End If
					' A stock-take date of Nothing writes NULL, whereas the non-nullable BBD above
					' has no such path.
					If dtfldStockTakeDate Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
					End If
					If lngfldStockTakeSerial Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
					End If
					If lngfldStockTakeLocationID Is Nothing Then
						cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
					End If
					' Each of the nine nullable fields, price through scanned code, adds exactly
					' one parameter in either branch, so all 19 placeholders in the statement are
					' always bound.
					If strStockTakeScannedCode Is Nothing Then
						cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
					End If

					' execute the command
					cmdToExecute.ExecuteNonQuery()

				End Using

				' close the connection
				scConnection.Close()

			End Using

		Catch exp As System.Threading.ThreadAbortException
			' Thread aborts pass through unwrapped, as in InsertManualKeys.
			Throw
		Catch excError As Exception
			' Connection, timeout and SQL errors all surface as ApplicationException, whose
			' InnerException holds the original SqlException or other cause.
			Throw New ApplicationException( _
			 "clsDbStockTake.Update: Error updating record in table ""StockTake"": " & _
			 excError.Message, excError)
		End Try

	End Sub

	'=====================================================================================================================================================
	Friend Shared Overloads Sub Update(ByVal drRow As clsDbStockTake.clsDrStockTake)

		' This is the same statement text as in the argument-based overload, so the two must be
		' kept in step when a column is added or renamed.
		Dim strSqlUpdate As String
		' update the record

		Try
			' specify the update statement
			strSqlUpdate = _
			 "UPDATE [StockTake] " & _
			 "SET [fldStockTakeProductDescription] = @fldStockTakeProductDescription, [fldStockTakeProductPackage] = @fldStockTakeProductPackage, " & _
				"[fldStockTakeProductWeight] = @fldStockTakeProductWeight, [fldStockTakeProductQty] = @fldStockTakeProductQty, " & _
				"[fldStockTakeProductCode] = @fldStockTakeProductCode, [fldStockTakeProductBarCode] = @fldStockTakeProductBarCode, " & _
				"[fldStockTakeGrade] = @fldStockTakeGrade, [fldStockTakeBBD] = @fldStockTakeBBD, " & _
				"[fldStockTakeEAN] = @fldStockTakeEAN, [fldStockTakeProductPrice] = @fldStockTakeProductPrice, " & _
				"[fldStockTakeProductType] = @fldStockTakeProductType, " & _
				"[fldStockTakeProductQtyCurrent] = @fldStockTakeProductQtyCurrent, " & _
				"[fldStockTakeProductWeightCurrent] = @fldStockTakeProductWeightCurrent, " & _
				"[fldStockTakeProductSpecie] = @fldStockTakeProductSpecie, [fldStockTakeDate] = @fldStockTakeDate, " & _
				"[fldStockTakeSerial] = @fldStockTakeSerial, [fldStockTakeLocationID] = @fldStockTakeLocationID, " & _
				"[StockTakeScannedCode] = @StockTakeScannedCode" & _
			 " WHERE [fldStockTakeID] = @fldStockTakeID"

			' Like the argument overload, this opens its own connection, so a row update here
			' cannot share a transaction with InsertManualKeys.
			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				' open the connection
				scConnection.Open()

				' execute the update command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection)

					' force a CommandTimeout (in seconds)
					cmdToExecute.CommandTimeout = 30

					' create the parameters and bind them to the data
					cmdToExecute.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeID)
					' Every value, nullable columns included, comes straight from the row indexer
					' with no Nothing test, so the row's own values, DBNull included, decide what
					' is written.
					cmdToExecute.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductDescription)
					cmdToExecute.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductPackage)
					cmdToExecute.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeight)
					cmdToExecute.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQty)
					cmdToExecute.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductCode)
					cmdToExecute.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductBarCode)
					cmdToExecute.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeGrade)
					cmdToExecute.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeBBD)
					cmdToExecute.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeEAN)
					cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductPrice)
					cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductType)
					cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQtyCurrent)
					cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeightCurrent)
					cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductSpecie)
					cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeDate)
					cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeSerial)
					cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeLocationID)
					' The key is bound first and the scanned code last, but SqlClient matches
					' parameters to placeholders by name, so the order of the Add calls need not
					' follow the statement.
					cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow(FieldNameStockTakeScannedCode)

					' execute the command
					cmdToExecute.ExecuteNonQuery()

				End Using

				' close the connection
				scConnection.Close()

			End Using

		Catch exp As System.Threading.ThreadAbortException
			' Thread aborts are rethrown as they are.
			Throw
		Catch excError As Exception
			' Every other failure is wrapped with the original kept as InnerException.
			Throw New ApplicationException( _
			 "clsDbStockTake.Update: Error updating record in table ""StockTake"": " & _
			 excError.Message, excError)
		End Try

	End Sub

	''' <summary>
	''' Update the existing record.
	''' </summary>
	''' <remarks>
	''' Source table: <c>dbo.[StockTake]</c>
	''' </remarks>
	''' <param name="lngfldStockTakeID">[in] primary key [StockTake].[fldStockTakeID] </param>
	''' <param name="aspParams">list of fields to be updated</param>
	Friend Shared Overloads Sub Update(ByVal lngfldStockTakeID As Long, ByVal ParamArray aspParams() As SqlParameter)

		' The statement is assembled at run time from the parameter names, so only the columns
		' passed in are changed and all others keep their stored values.
		Dim strSqlUpdate As String
		' This list holds one "[column] = @column" fragment per supplied parameter, in the
		' caller's order. With no parameters it stays empty, the SET clause is blank, and the
		' server rejects the statement, which surfaces as the ApplicationException below.
		Dim aryUpdateSet As New List(Of String)
		' update the record

		Try
			' Each parameter's name doubles as its column name. With @fldStockTakeProductQty and
			' @fldStockTakeGrade, the statement becomes UPDATE [StockTake] SET
			' [fldStockTakeProductQty] = @fldStockTakeProductQty, [fldStockTakeGrade] =
			' @fldStockTakeGrade WHERE [fldStockTakeID] = @fldStockTakeID.
			For Each paramField As SqlParameter In aspParams

				' A name without the leading '@' stops the loop before any SQL is sent. Because it
				' is thrown inside Try, the general handler below wraps it again, so callers find
				' this message in InnerException.
				If Not paramField.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
				 "Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)

				' TrimStart strips every leading '@', so the bracketed column is the name minus
				' its prefix. The name is not checked against the table here, so a misspelt name
				' reaches the server and fails there.
				aryUpdateSet.Add("[" & paramField.ParameterName.TrimStart(New Char() {"@"c}) & "]" & _
				 " = " & paramField.ParameterName)
			Next
			' specify the update statement
			strSqlUpdate = "UPDATE [StockTake] SET " & _
			 String.Join(", ", aryUpdateSet.ToArray) & _
			 " WHERE [fldStockTakeID] = @fldStockTakeID"

			' A fresh connection is opened for each call, as in the full-row overloads.
			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				' open the connection
				scConnection.Open()

				' execute the update command
				Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection)

					' force a CommandTimeout (in seconds)
					cmdToExecute.CommandTimeout = 30

					' create the parameters and bind them to the function arguments
					cmdToExecute.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
					' The key parameter is added by this method, so the caller's array supplies
					' only the columns to change, each with its own type and value. SqlClient
					' rejects a SqlParameter that already belongs to another command's collection.
					cmdToExecute.Parameters.AddRange(aspParams)

					' execute the command
					cmdToExecute.ExecuteNonQuery()

				End Using

				' close the connection
				scConnection.Close()

			End Using

		Catch exp As System.Threading.ThreadAbortException
			' Thread aborts propagate unchanged.
			Throw
		Catch excError As Exception
			' Validation, connection and SQL errors all arrive here and are wrapped in
			' ApplicationException.
			Throw New ApplicationException( _
			 "clsDbStockTake.Update: Error updating record in table ""StockTake"": " & _
			 excError.Message, excError)
		End Try

	End Sub

	''' <summary>
	''' Update the existing record.
	''' </summary>
	''' <param name="scConnection">SqlConnection is already open and pointing at a database</param>
	''' <remarks>
	''' Source table: <c>dbo.[StockTake]</c>
	''' </remarks>
	Friend Shared Overloads Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngfldStockTakeID As Long, _
	 ByVal strfldStockTakeProductDescription As String, _
	 ByVal strfldStockTakeProductPackage As String, _
	 ByVal decfldStockTakeProductWeight As Decimal, _
	 ByVal intfldStockTakeProductQty As Integer, _
	 ByVal strfldStockTakeProductCode As String, _
	 ByVal strfldStockTakeProductBarCode As String, _
	 ByVal strfldStockTakeGrade As String, _
	 ByVal dtfldStockTakeBBD As Date, _
	 ByVal lngfldStockTakeEAN As Long, _
	 ByVal decfldStockTakeProductPrice As Decimal?, _
	 ByVal strfldStockTakeProductType As String, _
	 ByVal intfldStockTakeProductQtyCurrent As Integer?, _
	 ByVal decfldStockTakeProductWeightCurrent As Decimal?, _
	 ByVal strfldStockTakeProductSpecie As String, _
	 ByVal dtfldStockTakeDate As Date?, _
	 ByVal lngfldStockTakeSerial As Long?, _
	 ByVal lngfldStockTakeLocationID As Long?, _
	 ByVal strStockTakeScannedCode As String)

		' This overload runs on the caller's connection, which must already be open, and neither
		' opens nor closes it. The command is created without a transaction, so SqlClient refuses
		' to run it on a connection that has a pending local transaction.
		Dim strSqlUpdate As String
		' update the record

		Try
			' specify the update statement
			strSqlUpdate = _
			 "UPDATE [StockTake] " & _
			 "SET [fldStockTakeProductDescription] = @fldStockTakeProductDescription, [fldStockTakeProductPackage] = @fldStockTakeProductPackage, " & _
				"[fldStockTakeProductWeight] = @fldStockTakeProductWeight, [fldStockTakeProductQty] = @fldStockTakeProductQty, " & _
				"[fldStockTakeProductCode] = @fldStockTakeProductCode, [fldStockTakeProductBarCode] = @fldStockTakeProductBarCode, " & _
				"[fldStockTakeGrade] = @fldStockTakeGrade, [fldStockTakeBBD] = @fldStockTakeBBD, " & _
				"[fldStockTakeEAN] = @fldStockTakeEAN, [fldStockTakeProductPrice] = @fldStockTakeProductPrice, " & _
				"[fldStockTakeProductType] = @fldStockTakeProductType, " & _
				"[fldStockTakeProductQtyCurrent] = @fldStockTakeProductQtyCurrent, " & _
				"[fldStockTakeProductWeightCurrent] = @fldStockTakeProductWeightCurrent, " & _
				"[fldStockTakeProductSpecie] = @fldStockTakeProductSpecie, [fldStockTakeDate] = @fldStockTakeDate, " & _
				"[fldStockTakeSerial] = @fldStockTakeSerial, [fldStockTakeLocationID] = @fldStockTakeLocationID, " & _
				"[StockTakeScannedCode] = @StockTakeScannedCode" & _
			 " WHERE [fldStockTakeID] = @fldStockTakeID"

			' execute the update command
			Using cmdToExecute As SqlCommand = New SqlCommand(strSqlUpdate, scConnection)

				' force a CommandTimeout (in seconds)
				cmdToExecute.CommandTimeout = 30

				' create the parameters and bind them to the data
				cmdToExecute.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
				' Binding follows the standalone argument overload: description through EAN are
				' bound as passed, and the nullable fields after them map Nothing to DBNull.Value.
				cmdToExecute.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
				cmdToExecute.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
				cmdToExecute.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
				cmdToExecute.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
				cmdToExecute.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
				cmdToExecute.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
				cmdToExecute.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
				' BBD is a plain Date here too, so it always sends a value and must lie within the
				' SQL datetime range.
				cmdToExecute.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
				cmdToExecute.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN

				' A price of Nothing writes NULL, while any value, zero included, writes that
				' value; zero is not treated as missing.
				If decfldStockTakeProductPrice Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
				End If

				' Only Nothing counts as missing for the string fields, so an empty product type
				' is written as an empty string.
				If strfldStockTakeProductType Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
				End If

				If intfldStockTakeProductQtyCurrent Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
				End If

				If decfldStockTakeProductWeightCurrent Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
				End If

				If strfldStockTakeProductSpecie Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
				End If

				If dtfldStockTakeDate Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
				End If

				If lngfldStockTakeSerial Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
				End If

				If lngfldStockTakeLocationID Is Nothing Then
					cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
				End If

				If strStockTakeScannedCode Is Nothing Then
					cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
				End If

				' execute the command
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch exp As System.Threading.ThreadAbortException
			' Thread aborts propagate unchanged.
			Throw
		Catch excError As Exception
			' Other errors are wrapped, and the caller's connection stays open and remains the
			' caller's to close.
			Throw New ApplicationException( _
			 "clsDbStockTake.Update: Error updating record in table ""StockTake"": " & _
			 excError.Message, excError)
		End Try

	End Sub

End Class
