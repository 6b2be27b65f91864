' Writes changes to one record of the Customer table, chosen by fldCustomerID, through six Update
' overloads. Three of them open and close their own SqlConnection from the global connection
' string, and three run on a connection the caller passes in and keeps. Each group has the same
' three input forms. One takes every column as an argument, one reads every column from a
' clsDrCustomer row, and one sets only the columns named by caller-built SqlParameters. Every
' overload lets a ThreadAbortException pass through unchanged and wraps any other failure in an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomer


	''' <summary>
	''' Overwrites all fifteen non-key columns of the record whose ID is lngfldCustomerID, so a
	''' caller that wants to change one field must still pass the current values of the rest. If no
	''' record has that ID, zero rows change and the method returns normally.
	''' </summary>
	Friend Shared Sub Update(ByVal lngfldCustomerID As Int64, ByVal strfldCustomerCode As String, ByVal strfldCustomerName As String, ByVal strfldCustomerAddress As String, ByVal strfldCustomerCity As String, ByVal strfldCustomerState As String, ByVal strfldCustomerPostcode As String, ByVal strfldCustomerTel As String, ByVal strfldCustomerFax As String, ByVal strfldCustomerEmail As String, ByVal strfldCustomerWeb As String, ByVal strfldCustomerABN As String, ByVal strfldCustomerContact1 As String, ByVal strfldCustomerContact2 As String, ByVal blnfldCustomerActive As Nullable(Of Boolean), ByVal lngfldCustomerPoints As Nullable(Of Int64))
		Try
			' Each @name placeholder here must match a parameter added below by exactly the same
			' name, or the statement fails with a missing-parameter error.
			Dim strSQL As String = "UPDATE [Customer] SET [fldCustomerCode] = @fldCustomerCode, [fldCustomerName] = @fldCustomerName, [fldCustomerAddress] = @fldCustomerAddress, [fldCustomerCity] = @fldCustomerCity, [fldCustomerState] = @fldCustomerState, [fldCustomerPostcode] = @fldCustomerPostcode, [fldCustomerTel] = @fldCustomerTel, [fldCustomerFax] = @fldCustomerFax, [fldCustomerEmail] = @fldCustomerEmail, [fldCustomerWeb] = @fldCustomerWeb, [fldCustomerABN] = @fldCustomerABN, [fldCustomerContact1] = @fldCustomerContact1, [fldCustomerContact2] = @fldCustomerContact2, [fldCustomerActive] = @fldCustomerActive, [fldCustomerPoints] = @fldCustomerPoints WHERE [fldCustomerID] = @fldCustomerID"

			' The connection belongs to this call only, and the Using block disposes it even when
			' the update throws.
			Using scConnection As New SqlConnection(Global.PlantControlSystemManager.modGlobals.Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					' The command may run for 30 seconds before it times out, and the timeout
					' surfaces through the general handler below.
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
					' Code and name are assigned as given, with none of the Nothing-to-DBNull
					' conversion that the optional fields below receive.
					scCommand.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
					scCommand.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName
					' Each optional string follows the same rule: Nothing becomes DBNull.Value, so
					' the column is set to SQL NULL. An empty string is not Nothing, so it is
					' stored as an empty value rather than NULL.
					If (strfldCustomerAddress Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
					End If
					If (strfldCustomerCity Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
					End If
					If (strfldCustomerState Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
					End If
					If (strfldCustomerPostcode Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
					End If
					If (strfldCustomerTel Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
					End If
					If (strfldCustomerFax Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
					End If
					If (strfldCustomerEmail Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
					End If
					If (strfldCustomerWeb Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
					End If
					If (strfldCustomerABN Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
					End If
					If (strfldCustomerContact1 Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
					End If
					If (strfldCustomerContact2 Is Nothing) Then
						scCommand.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
					End If
					' A Nullable(Of Boolean) with no value is written as NULL. Otherwise CType
					' unwraps it, so True or False reaches the Bit column as 1 or 0.
					If (blnfldCustomerActive.HasValue = False) Then
						scCommand.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = CType(blnfldCustomerActive, Boolean)
					End If
					' Points follows the same rule: no value gives NULL, and a value such as 250
					' is unwrapped to a plain Int64 for the BigInt column.
					If (lngfldCustomerPoints.HasValue = False) Then
						scCommand.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = CType(lngfldCustomerPoints, Int64)
					End If

					' The affected-row count is not examined, so a missing ID and a successful
					' update look the same to the caller.
					scCommand.ExecuteNonQuery()

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Any other failure, whether opening the connection, a timeout or a SQL error, is
			' rethrown with the method and table prefixed to the message and the original kept as
			' InnerException.
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same full update, but every value, including the key, comes from the row's indexer through
	''' the FieldName constants. Values pass straight into the parameters with no Nothing check, so
	''' the row's own null representation is what reaches the database.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDbCustomer.clsDrCustomer)
		Try
			Dim strSQL As String = "UPDATE [Customer] SET [fldCustomerCode] = @fldCustomerCode, [fldCustomerName] = @fldCustomerName, [fldCustomerAddress] = @fldCustomerAddress, [fldCustomerCity] = @fldCustomerCity, [fldCustomerState] = @fldCustomerState, [fldCustomerPostcode] = @fldCustomerPostcode, [fldCustomerTel] = @fldCustomerTel, [fldCustomerFax] = @fldCustomerFax, [fldCustomerEmail] = @fldCustomerEmail, [fldCustomerWeb] = @fldCustomerWeb, [fldCustomerABN] = @fldCustomerABN, [fldCustomerContact1] = @fldCustomerContact1, [fldCustomerContact2] = @fldCustomerContact2, [fldCustomerActive] = @fldCustomerActive, [fldCustomerPoints] = @fldCustomerPoints WHERE [fldCustomerID] = @fldCustomerID"

			Using scConnection As New SqlConnection(Global.PlantControlSystemManager.modGlobals.Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The row's own ID value chooses the record, so editing that field in the row
					' changes which record is overwritten.
					scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
					scCommand.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCode)
					scCommand.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerName)
					scCommand.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerAddress)
					scCommand.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCity)
					scCommand.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerState)
					scCommand.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerPostcode)
					scCommand.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerTel)
					scCommand.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerFax)
					scCommand.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerEmail)
					scCommand.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerWeb)
					scCommand.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerABN)
					scCommand.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact1)
					scCommand.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact2)
					scCommand.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerActive)
					scCommand.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerPoints)

					scCommand.ExecuteNonQuery()

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal lngfldCustomerID As Int64, ByVal ParamArray aspParams() As SqlParameter)
		Try

			' Collects one "[column] = @column" fragment per parameter, in the order the caller
			' passed them.
			Dim alsUpdateColumns As New List(Of String)

			For Each parameter As SqlParameter In aspParams

				' Without the '@' the fragment would not match the parameter as a placeholder. The
				' ApplicationException thrown here is caught by the general handler below and
				' wrapped a second time with the method prefix.
				If (parameter.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)

				' The bracketed column text comes from the caller's parameter name, so that name
				' must spell a real Customer column exactly.
				alsUpdateColumns.Add("[" & parameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & parameter.ParameterName)

			Next

			' With an empty aspParams the SET list is blank, so the server rejects the statement
			' and the error arrives wrapped in ApplicationException.
			Dim strSQL As String = "UPDATE [Customer] SET " & String.Join(", ", alsUpdateColumns.ToArray()) & " WHERE [fldCustomerID] = @fldCustomerID"

			' This overload also opens a private connection, exactly as the first overload does.
			Using scConnection As New SqlConnection(Global.PlantControlSystemManager.modGlobals.Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The key parameter is always added here, so callers supply only the columns
					' to change.
					scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
					' The caller's own SqlParameter objects are attached to this command, so their
					' SqlDbType and Value decide what is written. A NULL must be given as
					' DBNull.Value in the parameter.
					scCommand.Parameters.AddRange(aspParams)
					' As in the other overloads, the row count is ignored, so a missing ID changes
					' zero rows and raises no error.
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same full update as the first overload, run on the caller's connection. The connection is
	''' neither opened nor closed here, so it must already be open when passed in. The caller keeps
	''' ownership and may run several updates on the one connection.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldCustomerID As Int64, ByVal strfldCustomerCode As String, ByVal strfldCustomerName As String, ByVal strfldCustomerAddress As String, ByVal strfldCustomerCity As String, ByVal strfldCustomerState As String, ByVal strfldCustomerPostcode As String, ByVal strfldCustomerTel As String, ByVal strfldCustomerFax As String, ByVal strfldCustomerEmail As String, ByVal strfldCustomerWeb As String, ByVal strfldCustomerABN As String, ByVal strfldCustomerContact1 As String, ByVal strfldCustomerContact2 As String, ByVal blnfldCustomerActive As Nullable(Of Boolean), ByVal lngfldCustomerPoints As Nullable(Of Int64))
		Try
			Dim strSQL As String = "UPDATE [Customer] SET [fldCustomerCode] = @fldCustomerCode, [fldCustomerName] = @fldCustomerName, [fldCustomerAddress] = @fldCustomerAddress, [fldCustomerCity] = @fldCustomerCity, [fldCustomerState] = @fldCustomerState, [fldCustomerPostcode] = @fldCustomerPostcode, [fldCustomerTel] = @fldCustomerTel, [fldCustomerFax] = @fldCustomerFax, [fldCustomerEmail] = @fldCustomerEmail, [fldCustomerWeb] = @fldCustomerWeb, [fldCustomerABN] = @fldCustomerABN, [fldCustomerContact1] = @fldCustomerContact1, [fldCustomerContact2] = @fldCustomerContact2, [fldCustomerActive] = @fldCustomerActive, [fldCustomerPoints] = @fldCustomerPoints WHERE [fldCustomerID] = @fldCustomerID"

			' Only the command is disposed at the end of this block, and the caller's connection
			' stays open after return.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
				scCommand.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
				scCommand.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName
				' The same Nothing-to-DBNull rule as the first overload applies to each optional
				' field.
				If (strfldCustomerAddress Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
				End If
				If (strfldCustomerCity Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
				End If
				If (strfldCustomerState Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
				End If
				If (strfldCustomerPostcode Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
				End If
				If (strfldCustomerTel Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
				End If
				If (strfldCustomerFax Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
				End If
				If (strfldCustomerEmail Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
				End If
				If (strfldCustomerWeb Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
				End If
				If (strfldCustomerABN Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
				End If
				If (strfldCustomerContact1 Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
				End If
				If (strfldCustomerContact2 Is Nothing) Then
					scCommand.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
				End If
				' Active and Points are unwrapped or set to NULL exactly as in the first overload.
				If (blnfldCustomerActive.HasValue = False) Then
					scCommand.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = CType(blnfldCustomerActive, Boolean)
				End If
				If (lngfldCustomerPoints.HasValue = False) Then
					scCommand.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = CType(lngfldCustomerPoints, Int64)
				End If

				' A closed connection makes this call fail, and that failure comes back wrapped by
				' the handler below.
				scCommand.ExecuteNonQuery()

			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message prefix is identical in all six overloads, so the message alone does not
			' show which overload failed.
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update on the caller's open connection. It is the same as the second overload
	''' except that no connection is created, opened or closed here.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbCustomer.clsDrCustomer)
		Try
			Dim strSQL As String = "UPDATE [Customer] SET [fldCustomerCode] = @fldCustomerCode, [fldCustomerName] = @fldCustomerName, [fldCustomerAddress] = @fldCustomerAddress, [fldCustomerCity] = @fldCustomerCity, [fldCustomerState] = @fldCustomerState, [fldCustomerPostcode] = @fldCustomerPostcode, [fldCustomerTel] = @fldCustomerTel, [fldCustomerFax] = @fldCustomerFax, [fldCustomerEmail] = @fldCustomerEmail, [fldCustomerWeb] = @fldCustomerWeb, [fldCustomerABN] = @fldCustomerABN, [fldCustomerContact1] = @fldCustomerContact1, [fldCustomerContact2] = @fldCustomerContact2, [fldCustomerActive] = @fldCustomerActive, [fldCustomerPoints] = @fldCustomerPoints WHERE [fldCustomerID] = @fldCustomerID"

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' The row's ID field chooses the target record, and the other fifteen fields
				' overwrite its columns.
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerID)
				scCommand.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCode)
				scCommand.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerName)
				scCommand.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerAddress)
				scCommand.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerCity)
				scCommand.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerState)
				scCommand.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerPostcode)
				scCommand.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerTel)
				scCommand.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerFax)
				scCommand.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerEmail)
				scCommand.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerWeb)
				scCommand.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerABN)
				scCommand.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact1)
				scCommand.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldCustomerContact2)
				scCommand.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(FieldNamefldCustomerActive)
				scCommand.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(FieldNamefldCustomerPoints)

				' The number of updated rows is discarded here as well.
				scCommand.ExecuteNonQuery()

			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update on the caller's open connection, building the same SET list from parameter
	''' names as the third overload.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldCustomerID As Int64, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim alsUpdateColumns As New List(Of String)

			For Each parameter As SqlParameter In aspParams

				' A name without '@' stops the build before any SQL is sent on the caller's
				' connection.
				If (parameter.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)

				alsUpdateColumns.Add("[" & parameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & parameter.ParameterName)

			Next

			' For example, a single "@fldCustomerActive" gives "UPDATE [Customer] SET
			' [fldCustomerActive] = @fldCustomerActive WHERE [fldCustomerID] = @fldCustomerID".
			Dim strSQL As String = "UPDATE [Customer] SET " & String.Join(", ", alsUpdateColumns.ToArray()) & " WHERE [fldCustomerID] = @fldCustomerID"

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
				' The caller's parameters join the key parameter, and each placeholder in the
				' built SQL must find its parameter by name here.
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Failures come back wrapped, with the original SqlException or ApplicationException
			' kept as InnerException.
			Throw New ApplicationException("clsDbCustomer.Update: Error updating record in table ""Customer"": " & ex.Message, ex)
		End Try
	End Sub

End Class
