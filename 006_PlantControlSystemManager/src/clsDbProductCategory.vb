' Inserts one row into the SQL Server ProductCategory table with parameterized INSERT statements
' and hands back or stores the new key. The overloads vary in three ways. Some open their own
' connection from Connection.PcsConnectionString, and others run on a connection the caller
' supplies, which they never open or close. Some let the database assign fldProductCategoryID and
' read it back with SELECT @@Identity on the same connection straight after the insert, and others
' write an explicit key. Values come either as typed arguments or from a clsDrProductCategory row
' looked up through the FieldName constants. Any failure except a thread abort is rewrapped as an
' ApplicationException naming the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductCategory

	'fldProductCategoryID
	Public Const FieldNamefldProductCategoryID As String = "fldProductCategoryID"
	''' <summary>
	''' Each column has a FieldName constant (the column name, used to index clsDrProductCategory
	''' rows) and a FieldType constant (its SqlDbType). The Parameters.Add calls below repeat the
	''' same SqlDbType literally, so a change to a column type must be made in both places.
	''' </summary>
	Public Const FieldTypefldProductCategoryID As SqlDbType = SqlDbType.BigInt

	'fldProductCategoryDescription
	Public Const FieldNamefldProductCategoryDescription As String = "fldProductCategoryDescription"
	''' <summary>
	''' fldProductCategoryDescription is VarChar, so its values are sent as non-Unicode text, while
	''' the separate ProductCategoryDescription column further down is NVarChar.
	''' </summary>
	Public Const FieldTypefldProductCategoryDescription As SqlDbType = SqlDbType.VarChar

	'fldProductCategoryActive
	Public Const FieldNamefldProductCategoryActive As String = "fldProductCategoryActive"
	''' <summary>
	''' The fld-prefixed Active column is a non-nullable Boolean in the typed overloads, while
	''' ProductCategoryActive further down is Nullable(Of Boolean).
	''' </summary>
	Public Const FieldTypefldProductCategoryActive As SqlDbType = SqlDbType.Bit

	'ProductCategoryForeColor
	Public Const FieldNameProductCategoryForeColor As String = "ProductCategoryForeColor"
	''' <summary>
	''' Both colour columns are fixed-length Char; a Nothing colour argument is sent as NULL.
	''' </summary>
	Public Const FieldTypeProductCategoryForeColor As SqlDbType = SqlDbType.Char

	'ProductCategoryBackColor
	Public Const FieldNameProductCategoryBackColor As String = "ProductCategoryBackColor"
	Public Const FieldTypeProductCategoryBackColor As SqlDbType = SqlDbType.Char

	'ProductCategorySortOrder
	Public Const FieldNameProductCategorySortOrder As String = "ProductCategorySortOrder"
	''' <summary>
	''' The sort order is a nullable Int; a missing value is stored as NULL, not 0.
	''' </summary>
	Public Const FieldTypeProductCategorySortOrder As SqlDbType = SqlDbType.Int

	'ProductCategoryDescription
	Public Const FieldNameProductCategoryDescription As String = "ProductCategoryDescription"
	''' <summary>
	''' This second description column is distinct from fldProductCategoryDescription, and every
	''' insert writes both.
	''' </summary>
	Public Const FieldTypeProductCategoryDescription As SqlDbType = SqlDbType.NVarChar

	'ProductID
	Public Const FieldNameProductID As String = "ProductID"
	''' <summary>
	''' ProductID is sent as Decimal; the typed overloads take it as Nullable(Of Decimal).
	''' </summary>
	Public Const FieldTypeProductID As SqlDbType = SqlDbType.Decimal

	'ProductCategoryActive
	Public Const FieldNameProductCategoryActive As String = "ProductCategoryActive"
	''' <summary>
	''' A second Active flag that is independent of fldProductCategoryActive; it is nullable, so it
	''' can be left NULL while the fld flag is always set.
	''' </summary>
	Public Const FieldTypeProductCategoryActive As SqlDbType = SqlDbType.Bit


	Friend Shared Function Insert( _
		ByVal strfldProductCategoryDescription As String, _
		ByVal blnfldProductCategoryActive As Boolean, _
		ByVal strProductCategoryForeColor As String, _
		ByVal strProductCategoryBackColor As String, _
		ByVal intProductCategorySortOrder As System.Nullable(Of Integer), _
		ByVal strProductCategoryDescription As String, _
		ByVal decProductID As System.Nullable(Of Decimal), _
		ByVal blnProductCategoryActive As System.Nullable(Of Boolean) _
	) As Long


		' The Catch blocks below give callers a single ApplicationException type, with the
		' original exception kept as InnerException.
		Try
			Dim strSQL As String
			' fldProductCategoryID is left out of the column list so that the table's identity
			' column assigns it.
			strSQL = "INSERT INTO [ProductCategory] ( " & _
				"[fldProductCategoryDescription], " & _
				"[fldProductCategoryActive], " & _
				"[ProductCategoryForeColor], " & _
				"[ProductCategoryBackColor], " & _
				"[ProductCategorySortOrder], " & _
				"[ProductCategoryDescription], " & _
				"[ProductID], " & _
				"[ProductCategoryActive]" & _
				") VALUES (" & _
				"@fldProductCategoryDescription, " & _
				"@fldProductCategoryActive, " & _
				"@ProductCategoryForeColor, " & _
				"@ProductCategoryBackColor, " & _
				"@ProductCategorySortOrder, " & _
				"@ProductCategoryDescription, " & _
				"@ProductID, " & _
				"@ProductCategoryActive" & _
				")"


			' Open connection.
			Using cnInsert As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
				' The connection is opened here and disposed by the Using block, so it is released
				' even when the insert or the identity read throws.
				cnInsert.Open()
				' Insert record.

				Using cmInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
					' The timeout is in seconds.
					cmInsert.CommandTimeout = 30


					cmInsert.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
					cmInsert.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
					' A parameter whose Value is Nothing is treated by SqlClient as not supplied
					' and makes the command fail, so each optional argument is swapped for
					' DBNull.Value to store NULL instead.
					If strProductCategoryForeColor Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
					End If
					If strProductCategoryBackColor Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
					End If
					' Trace: SortOrder = Nothing sends DBNull and the column is NULL; SortOrder =
					' 5 sends Int 5.
					If intProductCategorySortOrder Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
					End If
					If strProductCategoryDescription Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
					End If
					' Nullable(Of Decimal) is tested with Is Nothing; when it has a value, the
					' boxed Decimal is what reaches the parameter.
					If decProductID Is Nothing Then
						cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
					End If
					If blnProductCategoryActive Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
					End If
					' The row count that ExecuteNonQuery returns is not checked; a failed insert
					' surfaces only as an exception.
					cmInsert.ExecuteNonQuery()
				End Using

				' @@Identity gives the last identity value produced in this connection's session,
				' so it must run on the same open connection and after ExecuteNonQuery. On a new
				' connection it would not see this insert.
				Using cmInit As SqlCommand = New SqlCommand("SELECT @@Identity", cnInsert)
					cmInit.CommandTimeout = 30
					' @@Identity arrives as a Decimal, which CLng narrows to Long. If no identity
					' was produced, ExecuteScalar yields DBNull, CLng throws, and the error is
					' wrapped below.
					Insert = CLng(cmInit.ExecuteScalar())
				End Using

				' Close connection.
				cnInsert.Close()

			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so callers see the abort itself rather than an
			' ApplicationException wrapper.
			Throw
		Catch ex As Exception
			' The message format is the method name, then the table name, then the inner message;
			' the inner exception is kept for its stack trace.
			Throw New System.ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Self-connecting insert with a caller-chosen key: writes lngfldProductCategoryID into the
	''' identity column and returns nothing, since the key is already known.
	''' </summary>
	Friend Shared Sub Insert( _
		ByVal lngfldProductCategoryID As Long, _
		ByVal strfldProductCategoryDescription As String, _
		ByVal blnfldProductCategoryActive As Boolean, _
		ByVal strProductCategoryForeColor As String, _
		ByVal strProductCategoryBackColor As String, _
		ByVal intProductCategorySortOrder As System.Nullable(Of Integer), _
		ByVal strProductCategoryDescription As String, _
		ByVal decProductID As System.Nullable(Of Decimal), _
		ByVal blnProductCategoryActive As System.Nullable(Of Boolean) _
	)


		Try
			Dim strSQL As String
			' IDENTITY_INSERT ON, the INSERT and OFF are sent as one batch on one command, so the
			' setting applies to the same session as the insert. Turning it OFF afterwards matters
			' because SQL Server lets only one table per session have it ON. A key that already
			' exists fails the insert.
			strSQL = "SET IDENTITY_INSERT [ProductCategory] ON; INSERT INTO [ProductCategory] ( " & _
				"[fldProductCategoryID], " & _
				"[fldProductCategoryDescription], " & _
				"[fldProductCategoryActive], " & _
				"[ProductCategoryForeColor], " & _
				"[ProductCategoryBackColor], " & _
				"[ProductCategorySortOrder], " & _
				"[ProductCategoryDescription], " & _
				"[ProductID], " & _
				"[ProductCategoryActive]" & _
				") VALUES (" & _
				"@fldProductCategoryID, " & _
				"@fldProductCategoryDescription, " & _
				"@fldProductCategoryActive, " & _
				"@ProductCategoryForeColor, " & _
				"@ProductCategoryBackColor, " & _
				"@ProductCategorySortOrder, " & _
				"@ProductCategoryDescription, " & _
				"@ProductID, " & _
				"@ProductCategoryActive" & _
				"); SET IDENTITY_INSERT [ProductCategory] OFF"


			' Open connection.
			Using cnInsert As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
				' A new connection is opened for each call, so no earlier IDENTITY_INSERT state is
				' carried in from other code.
				cnInsert.Open()
				' Insert record.

				Using cmInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
					cmInsert.CommandTimeout = 30


					' The explicit key is sent as BigInt, which matches the Long argument and
					' FieldTypefldProductCategoryID.
					cmInsert.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
					cmInsert.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
					cmInsert.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
					If strProductCategoryForeColor Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
					End If
					If strProductCategoryBackColor Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
					End If
					If intProductCategorySortOrder Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
					End If
					If strProductCategoryDescription Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
					End If
					If decProductID Is Nothing Then
						cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
					End If
					If blnProductCategoryActive Is Nothing Then
						cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = DBNull.Value
					Else
						cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
					End If
					' Nothing is read back after the insert, because the caller supplied the key.
					cmInsert.ExecuteNonQuery()
				End Using


				' Close connection.
				cnInsert.Close()

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Row-based insert with a generated key: parameter values are read from drRow, and the new
	''' identity is written back into drRow's fldProductCategoryID column, so the caller's row
	''' object is changed.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
		ByVal drRow As clsDrProductCategory _
	)


		Try
			Dim strSQL As String
			' This statement is the same as the one in the typed auto-key overload: the key column
			' is omitted so the database generates it.
			strSQL = "INSERT INTO [ProductCategory] ( " & _
				"[fldProductCategoryDescription], " & _
				"[fldProductCategoryActive], " & _
				"[ProductCategoryForeColor], " & _
				"[ProductCategoryBackColor], " & _
				"[ProductCategorySortOrder], " & _
				"[ProductCategoryDescription], " & _
				"[ProductID], " & _
				"[ProductCategoryActive]" & _
				") VALUES (" & _
				"@fldProductCategoryDescription, " & _
				"@fldProductCategoryActive, " & _
				"@ProductCategoryForeColor, " & _
				"@ProductCategoryBackColor, " & _
				"@ProductCategorySortOrder, " & _
				"@ProductCategoryDescription, " & _
				"@ProductID, " & _
				"@ProductCategoryActive" & _
				")"


			' Open connection.
			Using cnInsert As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
				' Like the typed variant, this overload owns its connection for the duration of
				' one insert and one identity read.
				cnInsert.Open()
				' Insert record.

				Using cmInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
					cmInsert.CommandTimeout = 30

					' NOTE:  Use .Add instead of .AddWithValue.
					' See "Bug in .AddWithValue" at:  http://www.velocityreviews.com/forums/t336006-sqlparametercollection-addwithvalue-bug.html

					cmInsert.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCategoryDescription)
					' No Nothing checks are made here; each value goes to its parameter exactly as
					' the row indexer returns it, so a NULL column is expected to come back from
					' the row in a form the parameter accepts.
					cmInsert.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductCategoryActive)
					cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryForeColor)
					cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryBackColor)
					cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow(FieldNameProductCategorySortOrder)
					cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow(FieldNameProductCategoryDescription)
					cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow(FieldNameProductID)
					cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNameProductCategoryActive)
					' The insert must finish on this connection before the identity read below.
					cmInsert.ExecuteNonQuery()
				End Using


				' Now that row is added, get the value for columns whose values are assigned by the database, such as Identity and Timestamp fields.

				Using cmInit As SqlCommand = New SqlCommand("SELECT @@Identity", cnInsert)
					cmInit.CommandTimeout = 30
					' The raw scalar, a Decimal from @@Identity, is stored in the row without
					' CLng. Any conversion to the column's type is left to the row indexer.
					drRow(FieldNamefldProductCategoryID) = cmInit.ExecuteScalar()
				End Using


				' Close connection.
				cnInsert.Close()

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductCategory.InsertAutoKeys: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Row-based insert with an explicit key: the key is taken from drRow's fldProductCategoryID
	''' column instead of being generated, and the row is not changed.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
		ByVal drRow As clsDrProductCategory _
	)


		Try
			Dim strSQL As String
			' IDENTITY_INSERT is switched on and off around the insert in one batch, as in the
			' typed explicit-key overload.
			strSQL = "SET IDENTITY_INSERT [ProductCategory] ON; INSERT INTO [ProductCategory] ( " & _
				"[fldProductCategoryID], " & _
				"[fldProductCategoryDescription], " & _
				"[fldProductCategoryActive], " & _
				"[ProductCategoryForeColor], " & _
				"[ProductCategoryBackColor], " & _
				"[ProductCategorySortOrder], " & _
				"[ProductCategoryDescription], " & _
				"[ProductID], " & _
				"[ProductCategoryActive]" & _
				") VALUES (" & _
				"@fldProductCategoryID, " & _
				"@fldProductCategoryDescription, " & _
				"@fldProductCategoryActive, " & _
				"@ProductCategoryForeColor, " & _
				"@ProductCategoryBackColor, " & _
				"@ProductCategorySortOrder, " & _
				"@ProductCategoryDescription, " & _
				"@ProductID, " & _
				"@ProductCategoryActive" & _
				"); SET IDENTITY_INSERT [ProductCategory] OFF"


			' Open connection.
			Using cnInsert As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				' Insert record.

				Using cmInsert As SqlCommand = New SqlCommand(strSQL, cnInsert)
					cmInsert.CommandTimeout = 30

					' NOTE:  Use .Add instead of .AddWithValue.
					' See "Bug in .AddWithValue" at:  http://www.velocityreviews.com/forums/t336006-sqlparametercollection-addwithvalue-bug.html

					cmInsert.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
					' The values are bound in the same column order as the statement text, though
					' binding is by parameter name, so order does not affect correctness.
					cmInsert.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCategoryDescription)
					cmInsert.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductCategoryActive)
					cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryForeColor)
					cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryBackColor)
					cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow(FieldNameProductCategorySortOrder)
					cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow(FieldNameProductCategoryDescription)
					cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow(FieldNameProductID)
					cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNameProductCategoryActive)
					' On failure, the ApplicationException message names the method as Insert
					' rather than InsertManualKeys, so a search by message text will find the
					' Insert overloads too.
					cmInsert.ExecuteNonQuery()
				End Using


				' Close connection.
				cnInsert.Close()

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Caller-connection insert with a generated key: scConnection must already be open, and it is
	''' neither opened nor closed here. The caller controls its lifetime and any transaction around
	''' it.
	''' </summary>
	Friend Shared Function Insert( _
		ByVal scConnection As SqlConnection, _
		ByVal strfldProductCategoryDescription As String, _
		ByVal blnfldProductCategoryActive As Boolean, _
		ByVal strProductCategoryForeColor As String, _
		ByVal strProductCategoryBackColor As String, _
		ByVal intProductCategorySortOrder As System.Nullable(Of Integer), _
		ByVal strProductCategoryDescription As String, _
		ByVal decProductID As System.Nullable(Of Decimal), _
		ByVal blnProductCategoryActive As System.Nullable(Of Boolean) _
	) As Long


		' No Using block owns the connection here, so on an exception the connection stays open
		' for the caller to handle.
		Try
			Dim strSQL As String
			strSQL = "INSERT INTO [ProductCategory] ( " & _
				"[fldProductCategoryDescription], " & _
				"[fldProductCategoryActive], " & _
				"[ProductCategoryForeColor], " & _
				"[ProductCategoryBackColor], " & _
				"[ProductCategorySortOrder], " & _
				"[ProductCategoryDescription], " & _
				"[ProductID], " & _
				"[ProductCategoryActive]" & _
				") VALUES (" & _
				"@fldProductCategoryDescription, " & _
				"@fldProductCategoryActive, " & _
				"@ProductCategoryForeColor, " & _
				"@ProductCategoryBackColor, " & _
				"@ProductCategorySortOrder, " & _
				"@ProductCategoryDescription, " & _
				"@ProductID, " & _
				"@ProductCategoryActive" & _
				")"


			' Insert record.
			Using cmInsert As SqlCommand = New SqlCommand(strSQL, scConnection)
				' Only the commands are disposed here; scConnection outlives this call.
				cmInsert.CommandTimeout = 30


				' Parameter binding and the Nothing-to-DBNull rules are the same as in the
				' self-connecting overload.
				cmInsert.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
				cmInsert.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
				If strProductCategoryForeColor Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
				End If
				If strProductCategoryBackColor Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
				End If
				If intProductCategorySortOrder Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
				End If
				If strProductCategoryDescription Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
				End If
				If decProductID Is Nothing Then
					cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
				End If
				If blnProductCategoryActive Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
				End If
				cmInsert.ExecuteNonQuery()
			End Using

			' @@Identity is read on the caller's connection right after the insert. Any other
			' identity-generating statement that runs in that session between the two commands
			' would change the value returned.
			Using cmInit As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				cmInit.CommandTimeout = 30
				' Trace: @@Identity = 42 (Decimal) becomes 42 as a Long and is the return value;
				' DBNull makes CLng throw, and the error is wrapped below.
				Insert = CLng(cmInit.ExecuteScalar())
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Caller-connection insert with an explicit key: writes lngfldProductCategoryID on
	''' scConnection and returns nothing.
	''' </summary>
	Friend Shared Sub Insert( _
		ByVal scConnection As SqlConnection, _
		ByVal lngfldProductCategoryID As Long, _
		ByVal strfldProductCategoryDescription As String, _
		ByVal blnfldProductCategoryActive As Boolean, _
		ByVal strProductCategoryForeColor As String, _
		ByVal strProductCategoryBackColor As String, _
		ByVal intProductCategorySortOrder As System.Nullable(Of Integer), _
		ByVal strProductCategoryDescription As String, _
		ByVal decProductID As System.Nullable(Of Decimal), _
		ByVal blnProductCategoryActive As System.Nullable(Of Boolean) _
	)


		Try
			Dim strSQL As String
			' Unlike the self-connecting explicit-key overload, this statement has no
			' IDENTITY_INSERT toggle, so whether the explicit key is accepted depends on the
			' identity-insert setting already active in the caller's session.
			strSQL = "INSERT INTO [ProductCategory] ( " & _
				"[fldProductCategoryID], " & _
				"[fldProductCategoryDescription], " & _
				"[fldProductCategoryActive], " & _
				"[ProductCategoryForeColor], " & _
				"[ProductCategoryBackColor], " & _
				"[ProductCategorySortOrder], " & _
				"[ProductCategoryDescription], " & _
				"[ProductID], " & _
				"[ProductCategoryActive]" & _
				") VALUES (" & _
				"@fldProductCategoryID, " & _
				"@fldProductCategoryDescription, " & _
				"@fldProductCategoryActive, " & _
				"@ProductCategoryForeColor, " & _
				"@ProductCategoryBackColor, " & _
				"@ProductCategorySortOrder, " & _
				"@ProductCategoryDescription, " & _
				"@ProductID, " & _
				"@ProductCategoryActive" & _
				")"


			' Insert record.
			Using cmInsert As SqlCommand = New SqlCommand(strSQL, scConnection)
				cmInsert.CommandTimeout = 30


				' The key is bound as BigInt, in the same way as in the self-connecting
				' explicit-key overload.
				cmInsert.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
				cmInsert.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
				cmInsert.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
				If strProductCategoryForeColor Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
				End If
				If strProductCategoryBackColor Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
				End If
				If intProductCategorySortOrder Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
				End If
				If strProductCategoryDescription Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
				End If
				If decProductID Is Nothing Then
					cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
				End If
				If blnProductCategoryActive Is Nothing Then
					cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
				End If
				' No identity read follows, since the key was supplied.
				cmInsert.ExecuteNonQuery()
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Caller-connection, row-based insert with a generated key: values come from drRow, and the
	''' identity is written back into drRow on the same caller-supplied connection, which must
	''' already be open.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
		ByVal scConnection As SqlConnection, _
		ByVal drRow As clsDrProductCategory _
	)


		Try
			Dim strSQL As String
			strSQL = "INSERT INTO [ProductCategory] ( " & _
				"[fldProductCategoryDescription], " & _
				"[fldProductCategoryActive], " & _
				"[ProductCategoryForeColor], " & _
				"[ProductCategoryBackColor], " & _
				"[ProductCategorySortOrder], " & _
				"[ProductCategoryDescription], " & _
				"[ProductID], " & _
				"[ProductCategoryActive]" & _
				") VALUES (" & _
				"@fldProductCategoryDescription, " & _
				"@fldProductCategoryActive, " & _
				"@ProductCategoryForeColor, " & _
				"@ProductCategoryBackColor, " & _
				"@ProductCategorySortOrder, " & _
				"@ProductCategoryDescription, " & _
				"@ProductID, " & _
				"@ProductCategoryActive" & _
				")"


			' Insert record.
			Using cmInsert As SqlCommand = New SqlCommand(strSQL, scConnection)
				cmInsert.CommandTimeout = 30

				' NOTE:  Use .Add instead of .AddWithValue.
				' See "Bug in .AddWithValue" at:  http://www.velocityreviews.com/forums/t336006-sqlparametercollection-addwithvalue-bug.html

				cmInsert.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCategoryDescription)
				' Row values are bound unconverted, as in the self-connecting row-based overload.
				cmInsert.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductCategoryActive)
				cmInsert.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryForeColor)
				cmInsert.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow(FieldNameProductCategoryBackColor)
				cmInsert.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow(FieldNameProductCategorySortOrder)
				cmInsert.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow(FieldNameProductCategoryDescription)
				cmInsert.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow(FieldNameProductID)
				cmInsert.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow(FieldNameProductCategoryActive)
				' The insert must complete before the identity query below, and on the same
				' connection.
				cmInsert.ExecuteNonQuery()
			End Using


			' Now that row is added, get the value for columns whose values are assigned by the database, such as Identity and Timestamp fields.

			Using cmInit As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				cmInit.CommandTimeout = 30
				' The Decimal scalar is stored directly into the row's key column, which changes
				' the caller's row.
				drRow(FieldNamefldProductCategoryID) = cmInit.ExecuteScalar()
			End Using


		Catch ex As System.Threading.ThreadAbortException
			' As in the other overloads, a thread abort is passed through unwrapped, and every
			' other error becomes an ApplicationException that names InsertAutoKeys.
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductCategory.InsertAutoKeys: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
		End Try
	End Sub


End Class
