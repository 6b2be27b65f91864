' Reads and writes rows of the SpecialsProducts table, whose rows hold a special ID, a product ID
' and a price, using SqlClient commands. Insert, InsertManualKeys and Update each come in three
' connection forms. One opens and closes its own connection from
' Connection.RalbetoConnectionString, one runs on an open connection the caller supplies, and one
' also enlists the command in the caller's transaction. Values come either as typed arguments or
' from a typed row read through the field-name constants. Some Update and GetDataRow overloads
' instead build their SET or WHERE clause from SqlParameter names. Every method uses a 15-second
' command timeout and wraps failures other than ThreadAbortException in an ApplicationException
' that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecialsProducts

#Region "Field Name/Type Constants"
	''' <summary>
	''' Column names used with drRow.Item to read typed rows; each FieldType constant matches the
	''' SqlDbType the methods give the parameter for that column.
	''' </summary>
	Public Const FieldNameSpecialID As String = "SpecialID"
	Public Const FieldTypeSpecialID As SqlDbType = SqlDbType.Int
	Public Const FieldNameProductID As String = "ProductID"
	Public Const FieldTypeProductID As SqlDbType = SqlDbType.Int
	Public Const FieldNameSpecialPrice As String = "SpecialPrice"
	Public Const FieldTypeSpecialPrice As SqlDbType = SqlDbType.Money
#End Region

#Region "Data Access Methods"
	''' <summary>
	''' Inserts one row on a connection it opens itself, so the insert commits on its own and cannot
	''' be grouped with other writes.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal decSpecialPrice As Decimal)
		' Any failure inside this Try, from opening the connection to executing the statement,
		' surfaces to the caller as the ApplicationException built below.
		Try
			Const cstrSql As String = "INSERT INTO [SpecialsProducts] ([SpecialID], " & _
				"[ProductID], [SpecialPrice]) VALUES (@SpecialID, @ProductID, " & _
				"@SpecialPrice)"

			' The Using disposes the connection even when Open or ExecuteNonQuery throws, so no
			' connection is left open on failure.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(cstrSql, scConnection)
					' Fifteen seconds is half the SqlCommand default of 30; a statement that runs
					' longer raises a timeout SqlException, which the catch below wraps.
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add( _
						"@SpecialID", SqlDbType.Int).Value = intSpecialID
					scCommand.Parameters.Add( _
						"@ProductID", SqlDbType.Int).Value = intProductID
					scCommand.Parameters.Add( _
						"@SpecialPrice", SqlDbType.Money).Value = decSpecialPrice
					' The affected-row count is discarded, so the caller learns of a rejected row
					' only through an exception, for example a constraint violation from the
					' server.
					scCommand.ExecuteNonQuery()
				End Using
				' Close runs only on the success path; when an exception escapes, the Using's
				' Dispose closes the connection instead.
				scConnection.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message names the method and table and appends the inner message; the full
			' original exception stays available through InnerException.
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Insert: " & _
				"Error inserting record to table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Insert

	''' <summary>
	''' Same insert as Insert, but each value is read from the typed row by column name; a DBNull in
	''' a column is sent to the server as SQL NULL.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts)
		Try
			Const cstrSql As String = "INSERT INTO [SpecialsProducts] ([SpecialID], " & _
				"[ProductID], [SpecialPrice]) VALUES (@SpecialID, @ProductID, " & _
				"@SpecialPrice)"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(cstrSql, scConnection)
					scCommand.CommandTimeout = 15
					' The row's Item values are Object, so any conversion to Int or Money happens
					' when the command executes, and a mismatch fails there and is wrapped.
					scCommand.Parameters.Add( _
						"@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
					scCommand.Parameters.Add( _
						"@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
					scCommand.Parameters.Add( _
						"@SpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNameSpecialPrice)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Insert: " & _
				"Error inserting record to table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' InsertManualKeys

	''' <summary>
	''' The caller must pass a connection that is already open. It is neither opened nor closed
	''' here, so several calls can share one connection.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal decSpecialPrice As Decimal)
		Try
			Const cstrSql As String = "INSERT INTO [SpecialsProducts] ([SpecialID], " & _
				"[ProductID], [SpecialPrice]) VALUES (@SpecialID, @ProductID, " & _
				"@SpecialPrice)"

			' Without a transaction argument this command fails if the connection has a pending
			' local transaction, because SqlClient requires the command's Transaction to be set
			' then. Use the transaction overload in that case.
			Using scCommand As New SqlCommand(cstrSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = intSpecialID
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = intProductID
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = decSpecialPrice
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Insert: " & _
				"Error inserting record to table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Insert

	''' <summary>
	''' Row-based insert on the caller's open connection; the connection stays open afterwards and
	''' its lifetime is the caller's responsibility.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal drRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts)
		Try
			Const cstrSql As String = "INSERT INTO [SpecialsProducts] ([SpecialID], " & _
				"[ProductID], [SpecialPrice]) VALUES (@SpecialID, @ProductID, " & _
				"@SpecialPrice)"

			Using scCommand As New SqlCommand(cstrSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNameSpecialPrice)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Insert: " & _
				"Error inserting record to table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' InsertManualKeys

	''' <summary>
	''' Insert enlisted in the caller's transaction; nothing is committed here, so the row becomes
	''' permanent only when the caller commits, and disappears on rollback.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal decSpecialPrice As Decimal)
		Try
			Const cstrSql As String = "INSERT INTO [SpecialsProducts] ([SpecialID], " & _
				"[ProductID], [SpecialPrice]) VALUES (@SpecialID, @ProductID, " & _
				"@SpecialPrice)"

			' The transaction must belong to scConnection; SqlClient rejects a command whose
			' transaction was started on a different connection.
			Using scCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = intSpecialID
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = intProductID
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = decSpecialPrice
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Insert: " & _
				"Error inserting record to table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Insert

	''' <summary>
	''' Row-based insert inside the caller's transaction; commit and rollback are left to the
	''' caller, as with the typed overload above.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts)
		Try
			Const cstrSql As String = "INSERT INTO [SpecialsProducts] ([SpecialID], " & _
				"[ProductID], [SpecialPrice]) VALUES (@SpecialID, @ProductID, " & _
				"@SpecialPrice)"

			Using scCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNameSpecialPrice)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Insert: " & _
				"Error inserting record to table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' InsertManualKeys

	''' <summary>
	''' Sets the price of the row identified by the special and product IDs together, on a
	''' connection opened and closed here.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal decSpecialPrice As Decimal)
		Try
			' Only SpecialPrice is changed; the two ID columns appear only in the WHERE clause and
			' identify the row.
			Const cstrSql As String = "UPDATE [SpecialsProducts] SET [SpecialPrice] = " & _
				"@SpecialPrice WHERE [SpecialID] = @SpecialID AND [ProductID] = " & _
				"@ProductID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(cstrSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add( _
						"@SpecialID", SqlDbType.Int).Value = intSpecialID
					scCommand.Parameters.Add( _
						"@ProductID", SqlDbType.Int).Value = intProductID
					scCommand.Parameters.Add( _
						"@SpecialPrice", SqlDbType.Money).Value = decSpecialPrice
					' No matching row is not an error: the statement affects zero rows, the count
					' is discarded, and the method returns normally.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Row-based update: the ID columns of drRow choose the target row and its SpecialPrice becomes
	''' the new value.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts)
		Try
			Const cstrSql As String = "UPDATE [SpecialsProducts] SET [SpecialPrice] = " & _
				"@SpecialPrice WHERE [SpecialID] = @SpecialID AND [ProductID] = " & _
				"@ProductID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(cstrSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add( _
						"@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
					scCommand.Parameters.Add( _
						"@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
					scCommand.Parameters.Add( _
						"@SpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNameSpecialPrice)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Updates only the columns named by the supplied parameters, so a caller can change any subset
	''' without a dedicated overload. The caller must pass at least one parameter, since the SET
	''' list is built only from them.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal ParamArray aspParams() As SqlParameter)
		Dim strSqlColumns As List(Of String)
		Dim strSql As String

		strSqlColumns = New List(Of String)
		Try
			' Each parameter name, minus its leading @, is used as a column name, so names must
			' match SpecialsProducts columns exactly.
			For Each spParam As SqlParameter In aspParams
				' This exception is raised inside the Try, so it reaches the caller wrapped a
				' second time in the update ApplicationException, with this one as InnerException.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				' For a parameter named @SpecialPrice this adds "[SpecialPrice] = @SpecialPrice";
				' the parameter's own value is bound later through AddRange.
				strSqlColumns.Add("[" & spParam.ParameterName.TrimStart( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With @SpecialPrice alone the result is UPDATE [SpecialsProducts] SET [SpecialPrice]
			' = @SpecialPrice WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID.
			strSql = "UPDATE [SpecialsProducts] SET " & _
				String.Join(", ", strSqlColumns.ToArray) & _
				" WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

			Using scConnection As New SqlConnection( _
					Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add( _
						"@SpecialID", SqlDbType.Int).Value = intSpecialID
					scCommand.Parameters.Add( _
						"@ProductID", SqlDbType.Int).Value = intProductID
					' @SpecialID and @ProductID are already added above, so aspParams must not
					' contain those names again.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Typed price update on the caller's open connection, which is left open afterwards.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal decSpecialPrice As Decimal)
		Try
			Const cstrSql As String = "UPDATE [SpecialsProducts] SET [SpecialPrice] = " & _
				"@SpecialPrice WHERE [SpecialID] = @SpecialID AND [ProductID] = " & _
				"@ProductID"

			Using scCommand As New SqlCommand(cstrSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = intSpecialID
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = intProductID
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = decSpecialPrice
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Row-based update on the caller's open connection; the row's IDs select the target and its
	''' SpecialPrice supplies the value.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal drRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts)
		Try
			Const cstrSql As String = "UPDATE [SpecialsProducts] SET [SpecialPrice] = " & _
				"@SpecialPrice WHERE [SpecialID] = @SpecialID AND [ProductID] = " & _
				"@ProductID"

			Using scCommand As New SqlCommand(cstrSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNameSpecialPrice)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Column-subset update on the caller's open connection; the SET clause is built from parameter
	''' names exactly as in the own-connection overload.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal ParamArray aspParams() As SqlParameter)
		Dim strSqlColumns As List(Of String)
		Dim strSql As String

		strSqlColumns = New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				strSqlColumns.Add("[" & spParam.ParameterName.TrimStart( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			strSql = "UPDATE [SpecialsProducts] SET " & _
				String.Join(", ", strSqlColumns.ToArray) & _
				" WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = intSpecialID
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = intProductID
				' A SqlParameter can belong to only one parameter collection at a time, so the
				' same parameter objects cannot be reused in another command while this one holds
				' them.
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Typed price update enlisted in the caller's transaction; the change is committed or rolled
	''' back by the caller.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal intSpecialID As Integer, _
			ByVal intProductID As Integer, _
			ByVal decSpecialPrice As Decimal)
		Try
			Const cstrSql As String = "UPDATE [SpecialsProducts] SET [SpecialPrice] = " & _
				"@SpecialPrice WHERE [SpecialID] = @SpecialID AND [ProductID] = " & _
				"@ProductID"

			Using scCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = intSpecialID
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = intProductID
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = decSpecialPrice
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Row-based update enlisted in the caller's transaction; the transaction must have been
	''' started on scConnection.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal drRow As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts)
		Try
			Const cstrSql As String = "UPDATE [SpecialsProducts] SET [SpecialPrice] = " & _
				"@SpecialPrice WHERE [SpecialID] = @SpecialID AND [ProductID] = " & _
				"@ProductID"

			Using scCommand As New SqlCommand(cstrSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = drRow.Item(FieldNameSpecialID)
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = drRow.Item(FieldNameProductID)
				scCommand.Parameters.Add( _
					"@SpecialPrice", SqlDbType.Money).Value = drRow.Item(FieldNameSpecialPrice)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Column-subset update inside the caller's transaction, combining the dynamic SET clause with
	''' transaction enlistment.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			intSpecialID As Integer, _
			intProductID As Integer, _
			ByVal ParamArray aspParams() As SqlParameter)
		Dim strSqlColumns As List(Of String)
		Dim strSql As String

		strSqlColumns = New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If
				strSqlColumns.Add("[" & spParam.ParameterName.TrimStart( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			strSql = "UPDATE [SpecialsProducts] SET " & _
				String.Join(", ", strSqlColumns.ToArray) & _
				" WHERE [SpecialID] = @SpecialID AND [ProductID] = @ProductID"

			' The command joins stTransaction, so the update can be rolled back together with the
			' caller's other writes.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add( _
					"@SpecialID", SqlDbType.Int).Value = intSpecialID
				scCommand.Parameters.Add( _
					"@ProductID", SqlDbType.Int).Value = intProductID
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.Update: " & _
				"Error updating record in table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Sub	' Update

	''' <summary>
	''' Returns Nothing when the table is empty; otherwise returns the first row the server sends
	''' back.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts
		GetDataRow = Nothing
		Try
			' With no WHERE and no ORDER BY, which row comes first is up to the server.
			Const cstrSql As String = "SELECT [SpecialID], [ProductID], [SpecialPrice] " & _
				"FROM [SpecialsProducts]"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(cstrSql, scConnection)
					scCommand.CommandTimeout = 15
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' Filling the typed table gives rows of the typed row class, which lets
						' Rows(0) be returned as clsRalbetoDrSpecialsProducts.
						Using dtDataTable As New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
							sdaAdapter.Fill(dtDataTable)
							' The count check keeps Rows(0) from throwing on an empty result and
							' leaves Nothing as the result instead.
							If dtDataTable.Rows.Count > 0 Then
								GetDataRow = dtDataTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.GetDataRow: " & _
				"Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Function	' GetDataRow

	''' <summary>
	''' Returns the first row matching every supplied parameter, or Nothing if none match. With no
	''' parameters it behaves like the overload above.
	''' </summary>
	Friend Shared Function GetDataRow( _
			ByVal ParamArray aspParams() As SqlParameter) _
			As clsRalbetoDbSpecialsProducts.clsRalbetoDrSpecialsProducts
		Dim strSql As String
		Dim strSqlColumns As List(Of String)

		GetDataRow = Nothing
		strSqlColumns = New List(Of String)
		Try
			strSql = "SELECT [SpecialID], [ProductID], [SpecialPrice] FROM " & _
				"[SpecialsProducts]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing " & _
						"leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes @ from both ends of the name, so @ProductID yields "[ProductID] =
				' @ProductID".
				strSqlColumns.Add("[" & spParam.ParameterName.Trim( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' Conditions are joined with AND. For @SpecialID and @ProductID the query ends WHERE
			' [SpecialID] = @SpecialID AND [ProductID] = @ProductID. An empty list adds no WHERE
			' clause.
			If strSqlColumns.Count > 0 Then
				strSql &= " WHERE " & Join(strSqlColumns.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					' Values bind by name, so each parameter's value and type must already be set
					' by the caller; only names are checked here.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtDataTable As New clsRalbetoDbSpecialsProducts.clsRalbetoDtSpecialsProducts
							sdaAdapter.Fill(dtDataTable)
							If dtDataTable.Rows.Count > 0 Then
								GetDataRow = dtDataTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Any failure, including a parameter name without @ or a column name the table lacks,
			' reaches the caller as this ApplicationException.
			Throw New ApplicationException( _
				"clsRalbetoDbSpecialsProducts.GetDataRow: " & _
				"Error retrieving data from table ""SpecialsProducts"": " & ex.Message, ex)
		End Try
	End Function	' GetDataRow
#End Region

End Class	' clsRalbetoDbSpecialsProducts
