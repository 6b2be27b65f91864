' Reads and updates rows of the PosSpecialProducts table through ADO.NET, filling the typed
' clsDtPosSpecialProducts table and its clsDrPosSpecialProducts rows. The Update overloads differ
' in where the connection comes from: opened here, passed in, or passed in with a transaction.
' They also differ in where the values come from: fixed arguments, a typed row, or caller-built
' SqlParameters whose names become column names. The select methods open their own connection and
' can turn each SqlParameter into an equality or LIKE condition joined by AND. Sort text goes
' through ValidateSortExpression before it reaches ORDER BY. Failures inside these methods are
' rethrown as an ApplicationException that names the method and keeps the original exception as
' the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosSpecialProducts

#Region "Field Names"

#End Region

#Region "Update"

	Friend Shared Sub Update(ByVal guidSpecialProductID As Guid, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSql As String
		Dim lstSet As New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				' The leading "@" is required because the same name serves as both the SQL
				' placeholder and, once trimmed, the column name.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			' A missing ID matches no row, so zero rows change and no error is raised. The
			' affected-row count is never checked.
			strSql = "UPDATE [PosSpecialProducts] SET " & String.Join(", ", lstSet.ToArray()) & " WHERE [SpecialProductID] = @SpecialProductID"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' If the caller also passes "@SpecialProductID" in the list, the command
					' declares that name twice and the server rejects it.
					scCommand.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
					' The caller's SqlParameter objects join this command's collection. ADO.NET
					' allows a parameter in only one collection at a time, so the same instances
					' should not be reused in another command.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			' Thread aborts pass through unchanged instead of being wrapped by the general handler
			' below.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Uses the caller's connection, which must already be open. It is neither opened nor closed
	''' here, so several calls can share it.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidSpecialProductID As Guid, ByVal guidSpecialProductSpecialID As Guid, ByVal strSpecialProductProductCode As String, ByVal decSpecialProductQuantity As Decimal)
		Try
			Dim strSql As String = "UPDATE [PosSpecialProducts] SET [SpecialProductSpecialID] = @SpecialProductSpecialID, [SpecialProductProductCode] = @SpecialProductProductCode, [SpecialProductQuantity] = @SpecialProductQuantity WHERE [SpecialProductID] = @SpecialProductID"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
				scCommand.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
				' No size is given for VarChar, so ADO.NET sizes the parameter from the string
				' value. A Nothing string is not converted to DBNull.
				scCommand.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
				scCommand.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity
				scCommand.ExecuteNonQuery()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Takes every value, including the key, from a typed row through the field-name constants.
	''' Changing the row's SpecialProductID therefore changes which record is updated. A DBNull
	''' field is sent as SQL NULL.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosSpecialProducts)
		Try
			Dim strSql As String = "UPDATE [PosSpecialProducts] SET [SpecialProductSpecialID] = @SpecialProductSpecialID, [SpecialProductProductCode] = @SpecialProductProductCode, [SpecialProductQuantity] = @SpecialProductQuantity WHERE [SpecialProductID] = @SpecialProductID"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductID)
				scCommand.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
				scCommand.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
				scCommand.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Works like the first ParamArray overload, including the same naming rule and the same
	''' empty-list behaviour, but runs on the caller's open connection.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidSpecialProductID As Guid, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSql As String
		Dim lstSet As New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			strSql = "UPDATE [PosSpecialProducts] SET " & String.Join(", ", lstSet.ToArray()) & " WHERE [SpecialProductID] = @SpecialProductID"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' This overload and the next two enlist the command in the caller's transaction. ADO.NET
	''' refuses to run a command on a connection with a pending local transaction unless the command
	''' carries that transaction, so callers inside a transaction must use these overloads.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialProductID As Guid, ByVal guidSpecialProductSpecialID As Guid, ByVal strSpecialProductProductCode As String, ByVal decSpecialProductQuantity As Decimal)
		Try
			Dim strSql As String = "UPDATE [PosSpecialProducts] SET [SpecialProductSpecialID] = @SpecialProductSpecialID, [SpecialProductProductCode] = @SpecialProductProductCode, [SpecialProductQuantity] = @SpecialProductQuantity WHERE [SpecialProductID] = @SpecialProductID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
				scCommand.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductSpecialID
				scCommand.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = strSpecialProductProductCode
				scCommand.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = decSpecialProductQuantity
				scCommand.ExecuteNonQuery()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Takes the row-based values as in the overload above, but the update commits or rolls back
	''' with the caller's transaction.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosSpecialProducts)
		Try
			Dim strSql As String = "UPDATE [PosSpecialProducts] SET [SpecialProductSpecialID] = @SpecialProductSpecialID, [SpecialProductProductCode] = @SpecialProductProductCode, [SpecialProductQuantity] = @SpecialProductQuantity WHERE [SpecialProductID] = @SpecialProductID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductID)
				scCommand.Parameters.Add("@SpecialProductSpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialProductSpecialID)
				scCommand.Parameters.Add("@SpecialProductProductCode", SqlDbType.VarChar).Value = drRow(FieldNameSpecialProductProductCode)
				scCommand.Parameters.Add("@SpecialProductQuantity", SqlDbType.Decimal).Value = drRow(FieldNameSpecialProductQuantity)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSpecialProductID As Guid, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSql As String
		Dim lstSet As New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			strSql = "UPDATE [PosSpecialProducts] SET " & String.Join(", ", lstSet.ToArray()) & " WHERE [SpecialProductID] = @SpecialProductID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@SpecialProductID", SqlDbType.UniqueIdentifier).Value = guidSpecialProductID
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.Update: Error updating record in table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Select"

	''' <summary>
	''' Has no WHERE and no ORDER BY, so the result is whichever row the server returns first. It
	''' returns Nothing when the table is empty.
	''' </summary>
	Friend Shared Overloads Function GetDataRow() As clsDrPosSpecialProducts
		Dim drRow As clsDrPosSpecialProducts = Nothing
		Try
			Dim strSql As String = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' The typed table is created so that the adapter fills rows of the typed
						' row class, which is why the DirectCast below succeeds.
						Using dtTable As New clsDtPosSpecialProducts()
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPosSpecialProducts)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSpecialProducts
		Dim drRow As clsDrPosSpecialProducts = Nothing
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes "@" from both ends, unlike the TrimStart used by the Update
				' overloads.
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtPosSpecialProducts()
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPosSpecialProducts)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSpecialProducts
		Dim drRow As clsDrPosSpecialProducts = Nothing
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtPosSpecialProducts()
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPosSpecialProducts)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	''' <summary>
	''' Looks up one record by key and returns Nothing when no row has that ID.
	''' </summary>
	Friend Shared Overloads Function GetDataRow(ByVal guidSpecialProductID As Guid) As clsDrPosSpecialProducts
		Dim drRow As clsDrPosSpecialProducts = Nothing
		Try
			Dim strSql As String = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] WHERE [SpecialProductID] = @SpecialProductID"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the UniqueIdentifier type from the Guid value.
					scCommand.Parameters.AddWithValue("@SpecialProductID", guidSpecialProductID)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtPosSpecialProducts()
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drRow = DirectCast(dtTable.Rows(0), clsDrPosSpecialProducts)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataRow: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	''' <summary>
	''' Returns every row of the table in server order. The result is an empty table when there are
	''' no rows, not Nothing.
	''' </summary>
	Friend Shared Overloads Function GetDataTable() As clsDtPosSpecialProducts
		Dim dtTable As clsDtPosSpecialProducts
		Try
			Dim strSql As String = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' The table is created inside the Try and returned after the Usings close.
						' Any failure before this point leaves the method by throwing, so the
						' returned value is always the filled table.
						dtTable = New clsDtPosSpecialProducts()
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Returns all rows ordered by the caller's sort text. That text is checked by
	''' ValidateSortExpression before it is concatenated, because ORDER BY cannot take a SQL
	''' parameter. A rejected expression is thrown inside this Try, so it arrives wrapped with this
	''' method's message.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosSpecialProducts
		Dim dtTable As clsDtPosSpecialProducts
		Try
			Dim strSql As String = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts] ORDER BY " & ValidateSortExpression(strOrderBy)
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtTable = New clsDtPosSpecialProducts()
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Returns all rows matching every parameter by equality, joined with AND. With no parameters
	''' it returns the whole table, the same as the parameterless overload.
	''' </summary>
	Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSpecialProducts
		Dim dtTable As clsDtPosSpecialProducts
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtTable = New clsDtPosSpecialProducts()
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Combines the AND-joined equality filter with a validated sort.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSpecialProducts
		Dim dtTable As clsDtPosSpecialProducts
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "SELECT [SpecialProductID], [SpecialProductSpecialID], [SpecialProductProductCode], [SpecialProductQuantity] FROM [PosSpecialProducts]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' ORDER BY is appended after the optional WHERE because SQL requires that order.
			strSql = strSql & " ORDER BY " & ValidateSortExpression(strOrderBy)
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtTable = New clsDtPosSpecialProducts()
						sdaAdapter.Fill(dtTable)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch exAbort As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosSpecialProducts.GetDataTable: Error retrieving data from table ""PosSpecialProducts"": " & ex.Message, ex)
		End Try
		Return dtTable
	End Function

	''' <summary>
	''' Allows only comma-separated column names, each optionally followed by ASC or DESC, in a sort expression
	''' </summary>
	Private Shared Function ValidateSortExpression(ByVal strOrderBy As String) As String
		' A Nothing sort expression skips the check. It and an empty one leave the rows unsorted.
		If strOrderBy IsNot Nothing Then
			' Each comma-separated item must be one column name (plain or bracketed, optionally
			' dot-qualified) followed at most by ASC or DESC, so
			' "[SpecialProductQuantity] DESC, SpecialProductProductCode" is accepted, while a
			' quote, semicolon, dash, parenthesis or any further word throws before the text is
			' joined into the ORDER BY.
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' Thrown before any SQL is built, so a rejected expression never reaches the
				' server.
				Throw New ApplicationException("Invalid character in sort expression: " & strOrderBy)
			End If
		End If
		' Any expression that passes the check, or a Nothing expression, is handed to OrderByTerm.
		' Its result is what follows ORDER BY in the two sort methods.
		Return OrderByTerm(strOrderBy)
	End Function

#End Region

End Class
