' Inserts and updates rows of the ProductCategory table through parameterized SqlCommand
' statements. The insert variants differ in three ways: whether the caller supplies
' fldProductCategoryID or the server generates it, whether values come from typed arguments or a
' clsDrProductCategory row, and whether the command joins a caller's transaction. Generated keys
' are read back with SELECT @@Identity on the same connection and transaction, immediately after
' the INSERT. Insert methods use the caller's already-open connection and never open or close it,
' while every Update method opens and closes its own connection. Failures other than thread aborts
' are rethrown as ApplicationException with the original as InnerException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductCategory
	#Region " Table Fields "
		'Field names for table "ProductCategory" 
    #End Region
	
    #Region " Insert Methods "
		#Region " Insert Table \""ProductCategory\"" "
			'*********************************************************************
			'* Insert method 
			'*********************************************************************
			Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
			                                   ByVal drRow As clsDrProductCategory)
				
				' Manual-key insert without a transaction. The caller must pass an open connection
				' with the row's ID already set. If that connection has a pending local
				' transaction, SqlClient rejects a command that has no Transaction assigned.
				Try
					Dim sSQL As String
					' The column list includes fldProductCategoryID, so the key comes from the row
					' rather than from the server. Each column lines up positionally with the
					' parameter of the same name in VALUES.
					sSQL = "INSERT INTO [ProductCategory] ([fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive]) VALUES (@fldProductCategoryID, @fldProductCategoryDescription, @fldProductCategoryActive, @ProductCategoryForeColor, @ProductCategoryBackColor, @ProductCategorySortOrder, @ProductCategoryDescription, @ProductID, @ProductCategoryActive)"
					Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection)
						' Thirty seconds. A slower statement raises a timeout SqlException, which
						' the generic Catch below wraps like any other failure.
						cmdToExecute.CommandTimeout = 30
            ' Row items are passed exactly as stored, with no Nothing-to-DBNull conversion. An
            ' empty column must therefore already hold DBNull.Value for NULL to reach the server.
            cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductCategoryID)
						cmdToExecute.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCategoryDescription)
						cmdToExecute.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductCategoryActive)
						cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryForeColor)
						cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryBackColor)
						cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow.Item(FieldNameProductCategorySortOrder)
						cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow.Item(FieldNameProductCategoryDescription)
						cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductID)
						cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNameProductCategoryActive)
						
						' Constraint or type errors from the server surface here as SqlException
						' and are turned into ApplicationException below. No row count is checked.
						cmdToExecute.ExecuteNonQuery()
					End Using
				Catch ex As System.Threading.ThreadAbortException
					' A ThreadAbortException is rethrown untouched so it is not disguised as an
					' ApplicationException. The runtime would re-raise it at the end of the Catch
					' anyway.
					Throw
				Catch ex As Exception
					' The original exception is kept as InnerException, so callers can still reach
					' the SqlException number and details behind the shortened message.
					Throw New ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
				End Try
			End Sub
				
			'*********************************************************************
			'* Insert method overloaded for use within transactions 
			'*********************************************************************
			Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
										  ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal strfldProductCategoryDescription As String, _
                                          ByVal blnfldProductCategoryActive As Boolean, _
                                          ByVal strProductCategoryForeColor As String, _
                                          ByVal strProductCategoryBackColor As String, _
                                          ByVal intProductCategorySortOrder As Nullable(Of Integer), _
                                          ByVal strProductCategoryDescription As String, _
                                          ByVal decProductID As Nullable(Of Decimal), _
                                          ByVal blnProductCategoryActive As Nullable(Of Boolean) _
									  ) As Long
			
				' Declared outside the Try so Return can see it. Every failure path throws, so a
				' returned value is always the identity read back after a successful insert.
				Dim insertKey As Long
				Try
					Dim sSQL As String
					' fldProductCategoryID is left out of the column list so the server generates
					' it. The value is fetched afterwards by the second command.
					sSQL = "INSERT INTO [ProductCategory] ([fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive]) VALUES (@fldProductCategoryDescription, @fldProductCategoryActive, @ProductCategoryForeColor, @ProductCategoryBackColor, @ProductCategorySortOrder, @ProductCategoryDescription, @ProductID, @ProductCategoryActive)"
					' Binding the command to stTransaction ties the insert to the caller's unit of
					' work. SqlClient requires this transaction to belong to scConnection and
					' still be pending, or execution throws.
					Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
						cmdToExecute.CommandTimeout = 30
						' The first description and the active flag are sent as given. Only the
						' nullable columns below get explicit NULL handling.
						cmdToExecute.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
						cmdToExecute.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
						' A Nothing string is replaced by DBNull.Value because SqlClient treats a
						' parameter whose Value is Nothing as not supplied and fails the command
						' instead of writing NULL.
						If strProductCategoryForeColor Is Nothing Then
							cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
						End If
						If strProductCategoryBackColor Is Nothing Then
							cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
						End If
						' An empty Nullable(Of Integer) becomes DBNull.Value. When it has a value,
						' boxing yields the plain Integer, so a sort order of 5 is sent as 5.
						If Not intProductCategorySortOrder.HasValue Then
							cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
						End If
						If strProductCategoryDescription Is Nothing Then
							cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
						End If
						' The same rule applies to the decimal ProductID: no value means NULL in
						' the column, and a value such as 12D is sent as 12.
						If Not decProductID.HasValue Then
							cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
						End If
						If Not blnProductCategoryActive.HasValue Then
							cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
						End If
						
						' The INSERT must finish before @@Identity is queried, because that
						' function reports the identity produced by the latest insert in this
						' session.
						cmdToExecute.ExecuteNonQuery()
					End Using
					
					' Retrieve the auto generated ID...
					Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
						' Running on the same connection and transaction keeps the query in the
						' insert's session. If another identity-producing insert ran on the
						' session in between, its value would be returned instead.
						cmdToExecute.CommandTimeout = 30
						' @@Identity comes back as a numeric value, which CLng narrows, for
						' example 42D becomes 42. If no identity was generated, the result is
						' DBNull, CLng throws, and the Catch wraps the error.
						insertKey = CLng(cmdToExecute.ExecuteScalar)
					End Using
					
				Catch ex As System.Threading.ThreadAbortException
					Throw
				Catch ex As Exception
					Throw New ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
				End Try
				' The generated key is returned so the caller can link child rows inside the same
				' transaction before committing.
				Return insertKey
			End Function
				
			'*********************************************************************
			'* Insert method overloaded for use within transactions 
			'*********************************************************************
			Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
									 ByVal stTransaction As SqlClient.SqlTransaction, _
									 ByVal lngfldProductCategoryID As Long, _
									 ByVal strfldProductCategoryDescription As String, _
									 ByVal blnfldProductCategoryActive As Boolean, _
                                     ByVal strProductCategoryForeColor As String, _
                                     ByVal strProductCategoryBackColor As String, _
                                     ByVal intProductCategorySortOrder As Nullable(Of Integer), _
                                     ByVal strProductCategoryDescription As String, _
                                     ByVal decProductID As Nullable(Of Decimal), _
                                     ByVal blnProductCategoryActive As Nullable(Of Boolean) _
									   )
			
				' Explicit-key insert inside the caller's transaction, built from typed arguments.
				' Null handling matches the auto-key function, but nothing is read back because
				' the caller already knows the key.
				Try
					Dim sSQL As String
					' The column list includes fldProductCategoryID, so the server uses
					' lngfldProductCategoryID instead of generating a value.
					sSQL = "INSERT INTO [ProductCategory] ([fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive]) VALUES (@fldProductCategoryID, @fldProductCategoryDescription, @fldProductCategoryActive, @ProductCategoryForeColor, @ProductCategoryBackColor, @ProductCategorySortOrder, @ProductCategoryDescription, @ProductID, @ProductCategoryActive)"
					Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
						cmdToExecute.CommandTimeout = 30
						' The key is always sent, because a Long cannot be Nothing. Any value,
						' including 0, is inserted as given.
						cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
						cmdToExecute.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
						cmdToExecute.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
						' Nothing strings and empty Nullables become DBNull.Value here for the
						' same reason as in the auto-key function: otherwise SqlClient reports the
						' parameter as missing.
						If strProductCategoryForeColor Is Nothing Then
							cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
						End If
						If strProductCategoryBackColor Is Nothing Then
							cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
						End If
						If Not intProductCategorySortOrder.HasValue Then
							cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
						End If
						If strProductCategoryDescription Is Nothing Then
							cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
						End If
						If Not decProductID.HasValue Then
							cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
						End If
						If Not blnProductCategoryActive.HasValue Then
							cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = DBNull.Value
						Else
							cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
						End If
						
						' Failures propagate out of the caller's transaction; rolling back is left
						' to whoever owns stTransaction.
						cmdToExecute.ExecuteNonQuery()
					End Using
				Catch ex As System.Threading.ThreadAbortException
					Throw
				Catch ex As Exception
					Throw New ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
				End Try
			End Sub
				
			'*********************************************************************
			'* Insert method with Auto keys 
			'*********************************************************************
			Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
											 ByVal stTransaction As SqlClient.SqlTransaction, _
			                                 ByVal drRow As clsDrProductCategory)
			
				' Row-based insert with a server-generated key, run in the caller's transaction.
				' The new ID is written back into the passed row, which is a side effect the
				' caller can rely on after the call.
				Try
					Dim sSQL As String
					sSQL = "INSERT INTO [ProductCategory] ([fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive]) VALUES (@fldProductCategoryDescription, @fldProductCategoryActive, @ProductCategoryForeColor, @ProductCategoryBackColor, @ProductCategorySortOrder, @ProductCategoryDescription, @ProductID, @ProductCategoryActive)"
					Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
						cmdToExecute.CommandTimeout = 30
						' Row items go straight into the parameters, so any NULL must already be
						' DBNull.Value in the row. The ID column is not read here, because the
						' server assigns it.
						cmdToExecute.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCategoryDescription)
						cmdToExecute.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductCategoryActive)
						cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryForeColor)
						cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryBackColor)
						cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow.Item(FieldNameProductCategorySortOrder)
						cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow.Item(FieldNameProductCategoryDescription)
						cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductID)
						cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNameProductCategoryActive)
						
						cmdToExecute.ExecuteNonQuery()
					End Using
				
					' Retrieve the auto generated ID...
					Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
						' Runs right after the INSERT on the same connection and transaction so
						' that @@Identity refers to the row just inserted.
						cmdToExecute.CommandTimeout = 30
						' The raw scalar is stored into the row's ID item without conversion,
						' replacing whatever placeholder the row held before the insert.
						drRow.Item(FieldNamefldProductCategoryID) = cmdToExecute.ExecuteScalar
					End Using
				Catch ex As System.Threading.ThreadAbortException
					Throw
				Catch ex As Exception
					' The message names InsertAutoKeys, which separates failures of this path from
					' the other insert variants in logs.
					Throw New ApplicationException("clsDbProductCategory.InsertAutoKeys: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
				End Try
			End Sub
				
			'*********************************************************************
			'* Insert method overloaded for use within transactions with Manual keys 
			'*********************************************************************
			Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
											   ByVal stTransaction As SqlClient.SqlTransaction, _
			                                   ByVal drRow As clsDrProductCategory)
			
				' Same as the first InsertManualKeys, except that the command is enlisted in
				' stTransaction. The row must already carry its ID, and it is not modified.
				Try
					Dim sSQL As String
					sSQL = "INSERT INTO [ProductCategory] ([fldProductCategoryID], [fldProductCategoryDescription], [fldProductCategoryActive], [ProductCategoryForeColor], [ProductCategoryBackColor], [ProductCategorySortOrder], [ProductCategoryDescription], [ProductID], [ProductCategoryActive]) VALUES (@fldProductCategoryID, @fldProductCategoryDescription, @fldProductCategoryActive, @ProductCategoryForeColor, @ProductCategoryBackColor, @ProductCategorySortOrder, @ProductCategoryDescription, @ProductID, @ProductCategoryActive)"
					Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
						cmdToExecute.CommandTimeout = 30
            ' The ID is taken from the row, unlike InsertAutoKeys, which writes it into the row
            ' afterwards.
            cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductCategoryID)
						cmdToExecute.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCategoryDescription)
						cmdToExecute.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductCategoryActive)
						cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryForeColor)
						cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryBackColor)
						cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow.Item(FieldNameProductCategorySortOrder)
						cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow.Item(FieldNameProductCategoryDescription)
						cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductID)
						cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNameProductCategoryActive)
						
						' No identity query follows, because the key was supplied by the caller.
						cmdToExecute.ExecuteNonQuery()
					End Using
				Catch ex As System.Threading.ThreadAbortException
					Throw
				Catch ex As Exception
					Throw New ApplicationException("clsDbProductCategory.Insert: Error inserting record to table ""ProductCategory"": " & ex.Message, ex)
				End Try
			End Sub
				
		#End Region
    #End Region

    #Region " Update Methods "
		#Region " Update Table \""ProductCategory\"" "
			'*********************************************************************
			'* Update method 
			'*********************************************************************
			Friend Shared Sub Update(ByVal lngfldProductCategoryID As Long, _
									 ByVal strfldProductCategoryDescription As String, _
									 ByVal blnfldProductCategoryActive As Boolean, _
                                     ByVal strProductCategoryForeColor As String, _
                                     ByVal strProductCategoryBackColor As String, _
                                     ByVal intProductCategorySortOrder As Nullable(Of Integer), _
                                     ByVal strProductCategoryDescription As String, _
                                     ByVal decProductID As Nullable(Of Decimal), _
                                     ByVal blnProductCategoryActive As Nullable(Of Boolean) _
									   )
			
				' Updates every non-key column of one row from typed arguments. It opens its own
				' connection, so it never takes part in a caller's transaction, and a rollback
				' elsewhere does not undo it.
				Dim sSQL As String
				Try
					' The key column appears only in WHERE, so it cannot be changed here. When no
					' row has that ID, zero rows are affected and no error is raised.
					sSQL = "UPDATE [ProductCategory] SET [fldProductCategoryDescription] = @fldProductCategoryDescription, " & _
												"[fldProductCategoryActive] = @fldProductCategoryActive, " & _
												"[ProductCategoryForeColor] = @ProductCategoryForeColor, " & _
												"[ProductCategoryBackColor] = @ProductCategoryBackColor, " & _
												"[ProductCategorySortOrder] = @ProductCategorySortOrder, " & _
												"[ProductCategoryDescription] = @ProductCategoryDescription, " & _
												"[ProductID] = @ProductID, " & _
												"[ProductCategoryActive] = @ProductCategoryActive " & _
												"WHERE [fldProductCategoryID] = @fldProductCategoryID"
					
					' A new connection is created for each call from the shared connection string.
					' The Using block disposes it on both success and failure.
					Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
						scConnection.Open()
						
						Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection)
							cmdToExecute.CommandTimeout = 30
						    ' The key is bound like the other parameters. Parameter order does not
						    ' matter, because SqlClient matches parameters by name.
						    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
							cmdToExecute.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = strfldProductCategoryDescription
							cmdToExecute.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = blnfldProductCategoryActive
							' A Nothing string or an empty Nullable clears the column to NULL. A
							' caller cannot use Nothing to mean "leave unchanged", so every column
							' is always overwritten.
							If strProductCategoryForeColor Is Nothing Then
								cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = DBNull.Value
							Else
								cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = strProductCategoryForeColor
							End If
							If strProductCategoryBackColor Is Nothing Then
								cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = DBNull.Value
							Else
								cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = strProductCategoryBackColor
							End If
							If Not intProductCategorySortOrder.HasValue Then
								cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = DBNull.Value
							Else
								cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = intProductCategorySortOrder
							End If
							If strProductCategoryDescription Is Nothing Then
								cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = DBNull.Value
							Else
								cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = strProductCategoryDescription
							End If
							If Not decProductID.HasValue Then
								cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = DBNull.Value
							Else
								cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = decProductID
							End If
							If Not blnProductCategoryActive.HasValue Then
								cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = DBNull.Value
							Else
								cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = blnProductCategoryActive
							End If
							
							' The affected-row count is discarded, so a missing ID is
							' indistinguishable from a successful update to the caller.
							cmdToExecute.ExecuteNonQuery()
						End Using
				 
						' Explicit close before the Using disposes the connection; on the
						' exception path, disposal alone releases it.
						scConnection.Close()
					End Using
				Catch ex As System.Threading.ThreadAbortException
					Throw
				Catch ex As Exception
					Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
				End Try
			End Sub
			
			'*********************************************************************
			'* Update method 
			'* Based on The DataRow 
			'*********************************************************************
			Friend Shared Sub Update(ByVal drRow As clsDrProductCategory)
			
				' Row-based counterpart of the typed Update. Every column, including the ID used
				' in WHERE, is read from the row, and all non-key columns are overwritten.
				Dim sSQL As String
				Try
					sSQL = "UPDATE [ProductCategory] SET [fldProductCategoryDescription] = @fldProductCategoryDescription, " & _
												"[fldProductCategoryActive] = @fldProductCategoryActive, " & _
												"[ProductCategoryForeColor] = @ProductCategoryForeColor, " & _
												"[ProductCategoryBackColor] = @ProductCategoryBackColor, " & _
												"[ProductCategorySortOrder] = @ProductCategorySortOrder, " & _
												"[ProductCategoryDescription] = @ProductCategoryDescription, " & _
												"[ProductID] = @ProductID, " & _
												"[ProductCategoryActive] = @ProductCategoryActive " & _
												"WHERE [fldProductCategoryID] = @fldProductCategoryID"
					
					Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
						scConnection.Open()
						
						Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection)
							cmdToExecute.CommandTimeout = 30
						    ' The row's current ID selects the record, so it must already match a
						    ' stored row. Otherwise nothing is updated and no error is raised.
						    cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductCategoryID)
							' Row items are passed unchanged, so empty columns must already hold
							' DBNull.Value to be written as NULL.
							cmdToExecute.Parameters.Add("@fldProductCategoryDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCategoryDescription)
							cmdToExecute.Parameters.Add("@fldProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldProductCategoryActive)
							cmdToExecute.Parameters.Add("@ProductCategoryForeColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryForeColor)
							cmdToExecute.Parameters.Add("@ProductCategoryBackColor", SqlDbType.Char).Value = drRow.Item(FieldNameProductCategoryBackColor)
							cmdToExecute.Parameters.Add("@ProductCategorySortOrder", SqlDbType.Int).Value = drRow.Item(FieldNameProductCategorySortOrder)
							cmdToExecute.Parameters.Add("@ProductCategoryDescription", SqlDbType.NVarChar).Value = drRow.Item(FieldNameProductCategoryDescription)
							cmdToExecute.Parameters.Add("@ProductID", SqlDbType.Decimal).Value = drRow.Item(FieldNameProductID)
							cmdToExecute.Parameters.Add("@ProductCategoryActive", SqlDbType.Bit).Value = drRow.Item(FieldNameProductCategoryActive)
							
							' As with the typed overload, a zero affected-row count is ignored.
							cmdToExecute.ExecuteNonQuery()
						End Using
				 
						scConnection.Close()
					End Using
				Catch ex As System.Threading.ThreadAbortException
					Throw
				Catch ex As Exception
					Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
				End Try
			End Sub
			
			' ********************************************************************
			' Update record
			' ********************************************************************
			Friend Shared Sub Update(ByVal lngfldProductCategoryID As Long, ByVal ParamArray aspParams() as SqlClient.SqlParameter)
			    ' Partial update: only the columns named by the supplied parameters are set. Each
			    ' column name is derived from a parameter name by stripping the leading @.
			    Dim sSQL As String
			    Dim SetItems As New List(Of String)
			
			    Try
			        ' Each parameter name must start with @ and must not include brackets. The brackets are added here
			        For Each Param As SqlClient.SqlParameter In aspParams
			            ' The name must begin with @ both to form a valid SQL parameter and so
			            ' that stripping it yields the column name. A bad name aborts before any
			            ' connection is opened, and the Catch below wraps this error too.
			            If Not Param.ParameterName.StartsWith("@") Then
			                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
			            End If
			
			            ' For example, @ProductID produces "[ProductID] = @ProductID". Brackets
			            ' are added here, so callers must pass unbracketed names.
			            SetItems.Add("[" & Param.ParameterName.TrimStart("@"c) & "] = " & Param.ParameterName)
			        Next
			
			        ' With @ProductID and @ProductCategorySortOrder the result is "UPDATE
			        ' [ProductCategory] SET [ProductID] = @ProductID, [ProductCategorySortOrder] =
			        ' @ProductCategorySortOrder WHERE [fldProductCategoryID] =
			        ' @fldProductCategoryID". With no parameters, the SET list is empty and the
			        ' server rejects the statement.
			        sSQL = "UPDATE [ProductCategory] SET " & String.Join(", ", SetItems.ToArray()) & " WHERE [fldProductCategoryID] = @fldProductCategoryID"
			
			        Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
			            scConnection.Open()
			
			            Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection)
							cmdToExecute.CommandTimeout = 30
			                ' The key parameter is added by this method, and the SET parameters
			                ' come from the caller. The WHERE clause always refers to
			                ' @fldProductCategoryID.
			                cmdToExecute.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = lngfldProductCategoryID
			                ' The caller's parameter objects are added directly to this command. A
			                ' SqlParameter can belong to only one parameter collection, so each
			                ' call needs fresh parameter objects.
			                cmdToExecute.Parameters.AddRange(aspParams)
			                ' As in the other updates, the affected-row count is not checked.
			                cmdToExecute.ExecuteNonQuery()
			            End Using
			
			            ' Closing here mirrors the other updates; disposal by the Using covers the
			            ' paths that throw.
			            scConnection.Close()
			        End Using
			    Catch ex As System.Threading.ThreadAbortException
			        Throw
			    Catch ex As Exception
			        ' Validation failures from the name check and server errors both arrive here,
			        ' and both are wrapped with the same Update prefix.
			        Throw New ApplicationException("clsDbProductCategory.Update: Error updating record in table ""ProductCategory"": " & ex.Message, ex)
			    End Try
			End Sub
			
				
		#End Region
    #End Region

End Class
