Partial Friend NotInheritable Class clsDbTransaction
	' ----------------------------------------------------------------------------------- '
	' FieldNames                                                                          '
	' ----------------------------------------------------------------------------------- '

	''' <summary>Field name constant for primary key field: fldTransactionID.</summary>
	''' <remarks>Field type: BigInt, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionID As String = "fldTransactionID"

	''' <summary>Field name constant for field: fldProductCode.</summary>
	''' <remarks>Field type: VarChar, not allowing null values.</remarks>
	Public Const FieldNamefldProductCode As String = "fldProductCode"

	''' <summary>Field name constant for field: fldGradeCode.</summary>
	''' <remarks>Field type: VarChar, not allowing null values.</remarks>
	Public Const FieldNamefldGradeCode As String = "fldGradeCode"

	''' <summary>Field name constant for field: fldTransactionFresh.</summary>
	''' <remarks>Field type: Bit, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionFresh As String = "fldTransactionFresh"

	''' <summary>Field name constant for field: fldPackageCode.</summary>
	''' <remarks>Field type: VarChar, not allowing null values.</remarks>
	Public Const FieldNamefldPackageCode As String = "fldPackageCode"

	''' <summary>Field name constant for field: fldTransactionDateTime.</summary>
	''' <remarks>Field type: DateTime, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionDateTime As String = "fldTransactionDateTime"

	''' <summary>Field name constant for field: fldTransactionExpiryOffset.</summary>
	''' <remarks>Field type: Int, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionExpiryOffset As String = "fldTransactionExpiryOffset"

	''' <summary>Field name constant for field: fldTransactionExpiryDate.</summary>
	''' <remarks>Field type: DateTime, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionExpiryDate As String = "fldTransactionExpiryDate"

	''' <summary>Field name constant for field: fldTransactionPieces.</summary>
	''' <remarks>Field type: Int, allowing null values.</remarks>
	Public Const FieldNamefldTransactionPieces As String = "fldTransactionPieces"

	''' <summary>Field name constant for field: fldTransactionNetWeight.</summary>
	''' <remarks>Field type: Money, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionNetWeight As String = "fldTransactionNetWeight"

	''' <summary>Field name constant for field: fldTransactionExport.</summary>
	''' <remarks>Field type: Bit, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionExport As String = "fldTransactionExport"

	''' <summary>Field name constant for field: fldOperatorCode.</summary>
	''' <remarks>Field type: SmallInt, not allowing null values.</remarks>
	Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"

	''' <summary>Field name constant for field: fldTransactionCarton.</summary>
	''' <remarks>Field type: Bit, not allowing null values.</remarks>
	Public Const FieldNamefldTransactionCarton As String = "fldTransactionCarton"

	''' <summary>Field name constant for field: fldProductEAN.</summary>
	''' <remarks>Field type: BigInt, allowing null values.</remarks>
	Public Const FieldNamefldProductEAN As String = "fldProductEAN"

	''' <summary>Field name constant for field: fldTransactionStateID.</summary>
	''' <remarks>Field type: BigInt, allowing null values.</remarks>
	Public Const FieldNamefldTransactionStateID As String = "fldTransactionStateID"

	''' <summary>Field name constant for field: fldTransactionSold.</summary>
	''' <remarks>Field type: Bit, allowing null values.</remarks>
	Public Const FieldNamefldTransactionSold As String = "fldTransactionSold"

	''' <summary>Field name constant for field: fldTransactionPC.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldNamefldTransactionPC As String = "fldTransactionPC"

	''' <summary>Field name constant for field: fldBatchID.</summary>
	''' <remarks>Field type: BigInt, allowing null values.</remarks>
	Public Const FieldNamefldBatchID As String = "fldBatchID"

	''' <summary>Field name constant for field: fldTrasnactionMark.</summary>
	''' <remarks>Field type: Bit, allowing null values.</remarks>
	Public Const FieldNamefldTrasnactionMark As String = "fldTrasnactionMark"

	''' <summary>Field name constant for field: fldTrasnactionNote.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldNamefldTrasnactionNote As String = "fldTrasnactionNote"

	''' <summary>Field name constant for field: fldTransactionSupplier.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldNamefldTransactionSupplier As String = "fldTransactionSupplier"

	''' <summary>Field name constant for field: fldTransactionPrice.</summary>
	''' <remarks>Field type: Money, allowing null values.</remarks>
	Public Const FieldNamefldTransactionPrice As String = "fldTransactionPrice"

	''' <summary>Field name constant for field: fldTransactionCustomer.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldNamefldTransactionCustomer As String = "fldTransactionCustomer"

	''' <summary>Field name constant for field: fldTransactionTareWeight.</summary>
	''' <remarks>Field type: Money, allowing null values.</remarks>
	Public Const FieldNamefldTransactionTareWeight As String = "fldTransactionTareWeight"

	''' <summary>Field name constant for field: fldExternalSerial.</summary>
	''' <remarks>Field type: NVarChar, allowing null values.</remarks>
	Public Const FieldNamefldExternalSerial As String = "fldExternalSerial"


	' ----------------------------------------------------------------------------------- '
	' FieldTypes                                                                          '
	' ----------------------------------------------------------------------------------- '

	''' <summary>Field type constant for primary key field: fldTransactionID.</summary>
	''' <remarks>Field type: BigInt, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionID As SqlDbType = SqlDbType.BigInt
	''' <summary>Field type constant for field: fldProductCode.</summary>
	''' <remarks>Field type: VarChar, not allowing null values.</remarks>
	Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
	''' <summary>Field type constant for field: fldGradeCode.</summary>
	''' <remarks>Field type: VarChar, not allowing null values.</remarks>
	Public Const FieldTypefldGradeCode As SqlDbType = SqlDbType.VarChar
	''' <summary>Field type constant for field: fldTransactionFresh.</summary>
	''' <remarks>Field type: Bit, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionFresh As SqlDbType = SqlDbType.Bit
	''' <summary>Field type constant for field: fldPackageCode.</summary>
	''' <remarks>Field type: VarChar, not allowing null values.</remarks>
	Public Const FieldTypefldPackageCode As SqlDbType = SqlDbType.VarChar
	''' <summary>Field type constant for field: fldTransactionDateTime.</summary>
	''' <remarks>Field type: DateTime, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionDateTime As SqlDbType = SqlDbType.DateTime
	''' <summary>Field type constant for field: fldTransactionExpiryOffset.</summary>
	''' <remarks>Field type: Int, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionExpiryOffset As SqlDbType = SqlDbType.Int
	''' <summary>Field type constant for field: fldTransactionExpiryDate.</summary>
	''' <remarks>Field type: DateTime, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionExpiryDate As SqlDbType = SqlDbType.DateTime
	''' <summary>Field type constant for field: fldTransactionPieces.</summary>
	''' <remarks>Field type: Int, allowing null values.</remarks>
	Public Const FieldTypefldTransactionPieces As SqlDbType = SqlDbType.Int
	''' <summary>Field type constant for field: fldTransactionNetWeight.</summary>
	''' <remarks>Field type: Money, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionNetWeight As SqlDbType = SqlDbType.Money
	''' <summary>Field type constant for field: fldTransactionExport.</summary>
	''' <remarks>Field type: Bit, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionExport As SqlDbType = SqlDbType.Bit
	''' <summary>Field type constant for field: fldOperatorCode.</summary>
	''' <remarks>Field type: SmallInt, not allowing null values.</remarks>
	Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt
	''' <summary>Field type constant for field: fldTransactionCarton.</summary>
	''' <remarks>Field type: Bit, not allowing null values.</remarks>
	Public Const FieldTypefldTransactionCarton As SqlDbType = SqlDbType.Bit
	''' <summary>Field type constant for field: fldProductEAN.</summary>
	''' <remarks>Field type: BigInt, allowing null values.</remarks>
	Public Const FieldTypefldProductEAN As SqlDbType = SqlDbType.BigInt
	''' <summary>Field type constant for field: fldTransactionStateID.</summary>
	''' <remarks>Field type: BigInt, allowing null values.</remarks>
	Public Const FieldTypefldTransactionStateID As SqlDbType = SqlDbType.BigInt
	''' <summary>Field type constant for field: fldTransactionSold.</summary>
	''' <remarks>Field type: Bit, allowing null values.</remarks>
	Public Const FieldTypefldTransactionSold As SqlDbType = SqlDbType.Bit
	''' <summary>Field type constant for field: fldTransactionPC.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldTypefldTransactionPC As SqlDbType = SqlDbType.VarChar
	''' <summary>Field type constant for field: fldBatchID.</summary>
	''' <remarks>Field type: BigInt, allowing null values.</remarks>
	Public Const FieldTypefldBatchID As SqlDbType = SqlDbType.BigInt
	''' <summary>Field type constant for field: fldTrasnactionMark.</summary>
	''' <remarks>Field type: Bit, allowing null values.</remarks>
	Public Const FieldTypefldTrasnactionMark As SqlDbType = SqlDbType.Bit
	''' <summary>Field type constant for field: fldTrasnactionNote.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldTypefldTrasnactionNote As SqlDbType = SqlDbType.VarChar
	''' <summary>Field type constant for field: fldTransactionSupplier.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldTypefldTransactionSupplier As SqlDbType = SqlDbType.VarChar
	''' <summary>Field type constant for field: fldTransactionPrice.</summary>
	''' <remarks>Field type: Money, allowing null values.</remarks>
	Public Const FieldTypefldTransactionPrice As SqlDbType = SqlDbType.Money
	''' <summary>Field type constant for field: fldTransactionCustomer.</summary>
	''' <remarks>Field type: VarChar, allowing null values.</remarks>
	Public Const FieldTypefldTransactionCustomer As SqlDbType = SqlDbType.VarChar
	''' <summary>Field type constant for field: fldTransactionTareWeight.</summary>
	''' <remarks>Field type: Money, allowing null values.</remarks>
	Public Const FieldTypefldTransactionTareWeight As SqlDbType = SqlDbType.Money
	''' <summary>Field type constant for field: fldExternalSerial.</summary>
	''' <remarks>Field type: NVarChar, allowing null values.</remarks>
	Public Const FieldTypefldExternalSerial As SqlDbType = SqlDbType.NVarChar


	' ----------------------------------------------------------------------------------- '
	' CRUD Methods - Insert                                                               '
	' ----------------------------------------------------------------------------------- '
	''' <summary>Insert a record in table "Transaction" in database. </summary>
	''' <remarks>
	'''  The following fields of table "Transaction" are inserted<newpara/>
	''' <list type="bullet">
	''' <item><term>fldProductCode</term></item>
	''' <item><term>fldGradeCode</term></item>
	''' <item><term>fldTransactionFresh</term></item>
	''' <item><term>fldPackageCode</term></item>
	''' <item><term>fldTransactionDateTime</term></item>
	''' <item><term>fldTransactionExpiryOffset</term></item>
	''' <item><term>fldTransactionExpiryDate</term></item>
	''' <item><term>fldTransactionPieces</term></item>
	''' <item><term>fldTransactionNetWeight</term></item>
	''' <item><term>fldTransactionExport</term></item>
	''' <item><term>fldOperatorCode</term></item>
	''' <item><term>fldTransactionCarton</term></item>
	''' <item><term>fldProductEAN</term></item>
	''' <item><term>fldTransactionStateID</term></item>
	''' <item><term>fldTransactionSold</term></item>
	''' <item><term>fldTransactionPC</term></item>
	''' <item><term>fldBatchID</term></item>
	''' <item><term>fldTrasnactionMark</term></item>
	''' <item><term>fldTrasnactionNote</term></item>
	''' <item><term>fldTransactionSupplier</term></item>
	''' <item><term>fldTransactionPrice</term></item>
	''' <item><term>fldTransactionCustomer</term></item>
	''' <item><term>fldTransactionTareWeight</term></item>
	''' <item><term>fldExternalSerial</term></item></list></remarks>
	''' <param name="strfldProductCode">String value to insert to field [fldProductCode] of table "Transaction".</param>
	''' <param name="strfldGradeCode">String value to insert to field [fldGradeCode] of table "Transaction".</param>
	''' <param name="blnfldTransactionFresh">Boolean value to insert to field [fldTransactionFresh] of table "Transaction".</param>
	''' <param name="strfldPackageCode">String value to insert to field [fldPackageCode] of table "Transaction".</param>
	''' <param name="dtfldTransactionDateTime">Date value to insert to field [fldTransactionDateTime] of table "Transaction".</param>
	''' <param name="intfldTransactionExpiryOffset">Integer value to insert to field [fldTransactionExpiryOffset] of table "Transaction".</param>
	''' <param name="dtfldTransactionExpiryDate">Date value to insert to field [fldTransactionExpiryDate] of table "Transaction".</param>
	''' <param name="intfldTransactionPieces">Integer value to insert to field [fldTransactionPieces] of table "Transaction".</param>
	''' <param name="decfldTransactionNetWeight">Decimal value to insert to field [fldTransactionNetWeight] of table "Transaction".</param>
	''' <param name="blnfldTransactionExport">Boolean value to insert to field [fldTransactionExport] of table "Transaction".</param>
	''' <param name="shtfldOperatorCode">Short Integer value to insert to field [fldOperatorCode] of table "Transaction".</param>
	''' <param name="blnfldTransactionCarton">Boolean value to insert to field [fldTransactionCarton] of table "Transaction".</param>
	''' <param name="lngfldProductEAN">Long Integer value to insert to field [fldProductEAN] of table "Transaction".</param>
	''' <param name="lngfldTransactionStateID">Long Integer value to insert to field [fldTransactionStateID] of table "Transaction".</param>
	''' <param name="blnfldTransactionSold">Boolean value to insert to field [fldTransactionSold] of table "Transaction".</param>
	''' <param name="strfldTransactionPC">String value to insert to field [fldTransactionPC] of table "Transaction".</param>
	''' <param name="lngfldBatchID">Long Integer value to insert to field [fldBatchID] of table "Transaction".</param>
	''' <param name="blnfldTrasnactionMark">Boolean value to insert to field [fldTrasnactionMark] of table "Transaction".</param>
	''' <param name="strfldTrasnactionNote">String value to insert to field [fldTrasnactionNote] of table "Transaction".</param>
	''' <param name="strfldTransactionSupplier">String value to insert to field [fldTransactionSupplier] of table "Transaction".</param>
	''' <param name="decfldTransactionPrice">Decimal value to insert to field [fldTransactionPrice] of table "Transaction".</param>
	''' <param name="strfldTransactionCustomer">String value to insert to field [fldTransactionCustomer] of table "Transaction".</param>
	''' <param name="decfldTransactionTareWeight">Decimal value to insert to field [fldTransactionTareWeight] of table "Transaction".</param>
	''' <param name="strfldExternalSerial">String value to insert to field [fldExternalSerial] of table "Transaction".</param>
	''' <returns>Long Integer value of the primary key field [fldTransactionID] of the record that was inserted to table "Transaction". </returns>
	Friend Shared Function Insert(
			ByVal strfldProductCode As String, _
			ByVal strfldGradeCode As String, _
			ByVal blnfldTransactionFresh As Boolean, _
			ByVal strfldPackageCode As String, _
			ByVal dtfldTransactionDateTime As Date, _
			ByVal intfldTransactionExpiryOffset As Integer, _
			ByVal dtfldTransactionExpiryDate As Date, _
			ByVal intfldTransactionPieces As Nullable(Of Integer), _
			ByVal decfldTransactionNetWeight As Decimal, _
			ByVal blnfldTransactionExport As Boolean, _
			ByVal shtfldOperatorCode As Short, _
			ByVal blnfldTransactionCarton As Boolean, _
			ByVal lngfldProductEAN As Nullable(Of Long), _
			ByVal lngfldTransactionStateID As Nullable(Of Long), _
			ByVal blnfldTransactionSold As Nullable(Of Boolean), _
			ByVal strfldTransactionPC As String, _
			ByVal lngfldBatchID As Nullable(Of Long), _
			ByVal blnfldTrasnactionMark As Nullable(Of Boolean), _
			ByVal strfldTrasnactionNote As String, _
			ByVal strfldTransactionSupplier As String, _
			ByVal decfldTransactionPrice As Nullable(Of Decimal), _
			ByVal strfldTransactionCustomer As String, _
			ByVal decfldTransactionTareWeight As Nullable(Of Decimal), _
			ByVal strfldExternalSerial As String) _
			As Long

		Try
			' The column list and the VALUES list must stay in the same order. fldTransactionID is
			' left out so the database supplies it, and the number is read back after the insert.
			Dim strSQLQuery_Insert As String = "INSERT INTO [Transaction] " & _
				"([fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], " & _
				"[fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], " & _
				"[fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], " & _
				"[fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial]) " & _
				"VALUES (@fldProductCode, @fldGradeCode, @fldTransactionFresh, @fldPackageCode, @fldTransactionDateTime, @fldTransactionExpiryOffset, " & _
				"@fldTransactionExpiryDate, @fldTransactionPieces, @fldTransactionNetWeight, @fldTransactionExport, @fldOperatorCode, @fldTransactionCarton, " & _
				"@fldProductEAN, @fldTransactionStateID, @fldTransactionSold, @fldTransactionPC, @fldBatchID, @fldTrasnactionMark, @fldTrasnactionNote, " & _
				"@fldTransactionSupplier, @fldTransactionPrice, @fldTransactionCustomer, @fldTransactionTareWeight, @fldExternalSerial)"
			' Set only by the identity query below. If any step throws, this value is never
			' returned.
			Dim lngTransactionID As Long

			' A new connection is opened for each call. Using disposes it even when a step throws,
			' so the explicit Close further down runs only on success.
			Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()

				Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLQuery_Insert, sqlConnection)
					' Each command gets thirty seconds. A slower statement raises a timeout, which
					' the catch below wraps.
					sqlCommand.CommandTimeout = 30
					' Each parameter name must match a placeholder in the statement. Product,
					' grade and package codes go to not-null columns and have no DBNull branch. A
					' Nothing string here is not turned into NULL, and the insert fails through
					' the catch below.
					sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
					sqlCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
					sqlCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = blnfldTransactionFresh
					sqlCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
					' SQL datetime keeps time only in steps of about 3 ms, so 10:00:00.001 is
					' stored as 10:00:00.000 and 10:00:00.002 as 10:00:00.003. An uninitialised
					' Date (Date.MinValue) lies below the datetime range and makes the insert
					' fail.
					sqlCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = dtfldTransactionDateTime
					' The offset and the expiry date are stored exactly as passed. Nothing here
					' checks that one matches the other.
					sqlCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = intfldTransactionExpiryOffset
					sqlCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = dtfldTransactionExpiryDate
					' An empty nullable is sent as DBNull.Value, which is how SqlClient writes SQL
					' NULL. The same pattern repeats for every field that allows nulls.
					If (intfldTransactionPieces Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = DBNull.Value
					Else
						' Assigning a Nullable that has a value passes its underlying Integer.
						sqlCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = intfldTransactionPieces
					End If
					' Money keeps four decimal places, so a weight of 12.34567 cannot be stored
					' exactly. Values outside the money range (about plus or minus 922 trillion)
					' make the insert fail.
					sqlCommand.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = decfldTransactionNetWeight
					sqlCommand.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = blnfldTransactionExport
					' Short and SmallInt share the range -32768 to 32767, so any operator code
					' passed here fits.
					sqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					sqlCommand.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = blnfldTransactionCarton
					If (lngfldProductEAN Is Nothing) Then
						sqlCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = lngfldProductEAN
					End If
					If (lngfldTransactionStateID Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
					End If
					If (blnfldTransactionSold Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = blnfldTransactionSold
					End If
					' For strings, only Nothing becomes NULL. An empty string is stored as an
					' empty string.
					If (strfldTransactionPC Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC
					End If
					If (lngfldBatchID Is Nothing) Then
						sqlCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
					End If
					If (blnfldTrasnactionMark Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = blnfldTrasnactionMark
					End If
					If (strfldTrasnactionNote Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = strfldTrasnactionNote
					End If
					If (strfldTransactionSupplier Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = strfldTransactionSupplier
					End If
					If (decfldTransactionPrice Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = decfldTransactionPrice
					End If
					If (strfldTransactionCustomer Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = strfldTransactionCustomer
					End If
					If (decfldTransactionTareWeight Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = decfldTransactionTareWeight
					End If
					' fldExternalSerial is the only NVarChar parameter and keeps any Unicode text.
					' The VarChar parameters above keep only the characters the column's code page
					' can hold.
					If (strfldExternalSerial Is Nothing) Then
						sqlCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = strfldExternalSerial
					End If
					' The affected-row count is not checked; a failed insert surfaces as an
					' exception instead.
					sqlCommand.ExecuteNonQuery()
				End Using

				' @@Identity is scoped to the session, so it must run on this same open connection
				' right after the insert. A query on a different connection would not see this
				' insert's value.
				Using sqlCommandIdentity As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", sqlConnection)
					sqlCommandIdentity.CommandTimeout = 30
					' @@Identity comes back as a numeric value, hence the CLng. If the session
					' generated no identity value, the result is NULL, and CLng throws; the catch
					' below wraps that error.
					lngTransactionID = CLng(sqlCommandIdentity.ExecuteScalar())
				End Using

				sqlConnection.Close()
			End Using
			' Returned after the Using block, so the connection is already disposed by this point.
			Return lngTransactionID
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged instead of being wrapped. This Catch must stay
			' above the general one, which would otherwise take the exception first.
			Throw
		Catch ex As Exception
			' All other errors (connection, timeout, constraint, conversion) become an
			' ApplicationException that names this method, with the original kept as
			' InnerException.
			Throw New ApplicationException("clsDbTransaction.Insert: " & _
				"Error inserting record to table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Insert a record to table "Transaction" in database. </summary>
	''' <remarks>
	'''  The following fields of table "Transaction" are inserted<newpara/>
	''' <list type="bullet">
	''' <item><term>fldTransactionID</term></item>
	''' <item><term>fldProductCode</term></item>
	''' <item><term>fldGradeCode</term></item>
	''' <item><term>fldTransactionFresh</term></item>
	''' <item><term>fldPackageCode</term></item>
	''' <item><term>fldTransactionDateTime</term></item>
	''' <item><term>fldTransactionExpiryOffset</term></item>
	''' <item><term>fldTransactionExpiryDate</term></item>
	''' <item><term>fldTransactionPieces</term></item>
	''' <item><term>fldTransactionNetWeight</term></item>
	''' <item><term>fldTransactionExport</term></item>
	''' <item><term>fldOperatorCode</term></item>
	''' <item><term>fldTransactionCarton</term></item>
	''' <item><term>fldProductEAN</term></item>
	''' <item><term>fldTransactionStateID</term></item>
	''' <item><term>fldTransactionSold</term></item>
	''' <item><term>fldTransactionPC</term></item>
	''' <item><term>fldBatchID</term></item>
	''' <item><term>fldTrasnactionMark</term></item>
	''' <item><term>fldTrasnactionNote</term></item>
	''' <item><term>fldTransactionSupplier</term></item>
	''' <item><term>fldTransactionPrice</term></item>
	''' <item><term>fldTransactionCustomer</term></item>
	''' <item><term>fldTransactionTareWeight</term></item>
	''' <item><term>fldExternalSerial</term></item></list></remarks>
	''' <param name="lngfldTransactionID">Long Integer value to insert to field [fldTransactionID] of table "Transaction".</param>
	''' <param name="strfldProductCode">String value to insert to field [fldProductCode] of table "Transaction".</param>
	''' <param name="strfldGradeCode">String value to insert to field [fldGradeCode] of table "Transaction".</param>
	''' <param name="blnfldTransactionFresh">Boolean value to insert to field [fldTransactionFresh] of table "Transaction".</param>
	''' <param name="strfldPackageCode">String value to insert to field [fldPackageCode] of table "Transaction".</param>
	''' <param name="dtfldTransactionDateTime">Date value to insert to field [fldTransactionDateTime] of table "Transaction".</param>
	''' <param name="intfldTransactionExpiryOffset">Integer value to insert to field [fldTransactionExpiryOffset] of table "Transaction".</param>
	''' <param name="dtfldTransactionExpiryDate">Date value to insert to field [fldTransactionExpiryDate] of table "Transaction".</param>
	''' <param name="intfldTransactionPieces">Integer value to insert to field [fldTransactionPieces] of table "Transaction".</param>
	''' <param name="decfldTransactionNetWeight">Decimal value to insert to field [fldTransactionNetWeight] of table "Transaction".</param>
	''' <param name="blnfldTransactionExport">Boolean value to insert to field [fldTransactionExport] of table "Transaction".</param>
	''' <param name="shtfldOperatorCode">Short Integer value to insert to field [fldOperatorCode] of table "Transaction".</param>
	''' <param name="blnfldTransactionCarton">Boolean value to insert to field [fldTransactionCarton] of table "Transaction".</param>
	''' <param name="lngfldProductEAN">Long Integer value to insert to field [fldProductEAN] of table "Transaction".</param>
	''' <param name="lngfldTransactionStateID">Long Integer value to insert to field [fldTransactionStateID] of table "Transaction".</param>
	''' <param name="blnfldTransactionSold">Boolean value to insert to field [fldTransactionSold] of table "Transaction".</param>
	''' <param name="strfldTransactionPC">String value to insert to field [fldTransactionPC] of table "Transaction".</param>
	''' <param name="lngfldBatchID">Long Integer value to insert to field [fldBatchID] of table "Transaction".</param>
	''' <param name="blnfldTrasnactionMark">Boolean value to insert to field [fldTrasnactionMark] of table "Transaction".</param>
	''' <param name="strfldTrasnactionNote">String value to insert to field [fldTrasnactionNote] of table "Transaction".</param>
	''' <param name="strfldTransactionSupplier">String value to insert to field [fldTransactionSupplier] of table "Transaction".</param>
	''' <param name="decfldTransactionPrice">Decimal value to insert to field [fldTransactionPrice] of table "Transaction".</param>
	''' <param name="strfldTransactionCustomer">String value to insert to field [fldTransactionCustomer] of table "Transaction".</param>
	''' <param name="decfldTransactionTareWeight">Decimal value to insert to field [fldTransactionTareWeight] of table "Transaction".</param>
	''' <param name="strfldExternalSerial">String value to insert to field [fldExternalSerial] of table "Transaction".</param>
	Friend Shared Sub Insert(
			ByVal lngfldTransactionID As Long, _
			ByVal strfldProductCode As String, _
			ByVal strfldGradeCode As String, _
			ByVal blnfldTransactionFresh As Boolean, _
			ByVal strfldPackageCode As String, _
			ByVal dtfldTransactionDateTime As Date, _
			ByVal intfldTransactionExpiryOffset As Integer, _
			ByVal dtfldTransactionExpiryDate As Date, _
			ByVal intfldTransactionPieces As Nullable(Of Integer), _
			ByVal decfldTransactionNetWeight As Decimal, _
			ByVal blnfldTransactionExport As Boolean, _
			ByVal shtfldOperatorCode As Short, _
			ByVal blnfldTransactionCarton As Boolean, _
			ByVal lngfldProductEAN As Nullable(Of Long), _
			ByVal lngfldTransactionStateID As Nullable(Of Long), _
			ByVal blnfldTransactionSold As Nullable(Of Boolean), _
			ByVal strfldTransactionPC As String, _
			ByVal lngfldBatchID As Nullable(Of Long), _
			ByVal blnfldTrasnactionMark As Nullable(Of Boolean), _
			ByVal strfldTrasnactionNote As String, _
			ByVal strfldTransactionSupplier As String, _
			ByVal decfldTransactionPrice As Nullable(Of Decimal), _
			ByVal strfldTransactionCustomer As String, _
			ByVal decfldTransactionTareWeight As Nullable(Of Decimal), _
			ByVal strfldExternalSerial As String)

		' Same steps as the other Insert, except that the caller supplies fldTransactionID and
		' nothing is read back.
		Try
			' fldTransactionID is listed first here. The column order and the placeholder order
			' must still match.
			Dim strSQLQuery_Insert As String = "SET IDENTITY_INSERT [Transaction] ON; INSERT INTO [Transaction] " & _
				"([fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], " & _
				"[fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], " & _
				"[fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], " & _
				"[fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial]) " & _
				"VALUES (@fldTransactionID, @fldProductCode, @fldGradeCode, @fldTransactionFresh, @fldPackageCode, @fldTransactionDateTime, @fldTransactionExpiryOffset, " & _
				"@fldTransactionExpiryDate, @fldTransactionPieces, @fldTransactionNetWeight, @fldTransactionExport, @fldOperatorCode, @fldTransactionCarton, " & _
				"@fldProductEAN, @fldTransactionStateID, @fldTransactionSold, @fldTransactionPC, @fldBatchID, @fldTrasnactionMark, @fldTrasnactionNote, " & _
				"@fldTransactionSupplier, @fldTransactionPrice, @fldTransactionCustomer, @fldTransactionTareWeight, @fldExternalSerial); SET IDENTITY_INSERT [Transaction] OFF"

			Using sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				sqlConnection.Open()

				Using sqlCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLQuery_Insert, sqlConnection)
					sqlCommand.CommandTimeout = 30
					' Long and BigInt share a range, so any number fits the parameter. If the
					' database refuses the given number, the error arrives wrapped from the catch
					' below.
					sqlCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
					sqlCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
					sqlCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
					sqlCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = blnfldTransactionFresh
					sqlCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
					sqlCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = dtfldTransactionDateTime
					sqlCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = intfldTransactionExpiryOffset
					sqlCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = dtfldTransactionExpiryDate
					If (intfldTransactionPieces Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = intfldTransactionPieces
					End If
					sqlCommand.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = decfldTransactionNetWeight
					sqlCommand.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = blnfldTransactionExport
					sqlCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					sqlCommand.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = blnfldTransactionCarton
					If (lngfldProductEAN Is Nothing) Then
						sqlCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = lngfldProductEAN
					End If
					If (lngfldTransactionStateID Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
					End If
					If (blnfldTransactionSold Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = blnfldTransactionSold
					End If
					If (strfldTransactionPC Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC
					End If
					If (lngfldBatchID Is Nothing) Then
						sqlCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
					End If
					If (blnfldTrasnactionMark Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = blnfldTrasnactionMark
					End If
					If (strfldTrasnactionNote Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = strfldTrasnactionNote
					End If
					If (strfldTransactionSupplier Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = strfldTransactionSupplier
					End If
					If (decfldTransactionPrice Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = decfldTransactionPrice
					End If
					If (strfldTransactionCustomer Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = strfldTransactionCustomer
					End If
					If (decfldTransactionTareWeight Is Nothing) Then
						sqlCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = decfldTransactionTareWeight
					End If
					If (strfldExternalSerial Is Nothing) Then
						sqlCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						sqlCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = strfldExternalSerial
					End If
					' As in the other overload, the row count is not checked.
					sqlCommand.ExecuteNonQuery()
				End Using

				' Reached only on success; on failure, End Using disposes the connection.
				sqlConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Same rule as in the other overload: this Catch must stay above the general one.
			Throw
		Catch ex As Exception
			' Both overloads report the same method name in the message, so the message alone does
			' not show which one failed.
			Throw New ApplicationException("clsDbTransaction.Insert: " & _
				"Error inserting record to table ""Transaction"": " & ex.Message, ex)
		End Try
	End Sub

End Class
