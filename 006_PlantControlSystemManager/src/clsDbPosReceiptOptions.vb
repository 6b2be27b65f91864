' Builds and runs parameterized INSERT and UPDATE statements against the PosReceiptOptions table
' through ADO.NET SqlClient. Each operation comes in up to three connection modes. One opens and
' closes its own connection from Connection.PcsConnectionString. One runs on a connection the
' caller supplies and leaves it open. One also enlists the command in the caller's transaction, so
' several writes commit or roll back together. Values arrive as separate arguments, as a
' clsDrPosReceiptOptions row read by column name through the field-name constants, or, for
' updates, as caller-built SqlParameter objects. Rows are addressed by the ReceiptName plus
' ReceiptOptionName pair, and failures other than a thread abort are rethrown as an
' ApplicationException that wraps the original.
Option Strict On
Option Explicit On
''' -----------------------------------------------------------------------------------------------------------
''' Class:      clsDbPosReceiptOptions
''' <summary>
''' 	This class contains database access logic for PosReceiptOptions table
''' </summary>
''' -----------------------------------------------------------------------------------------------------------
Partial Friend NotInheritable Class clsDbPosReceiptOptions
	' Declare table field information.
	Public Const FieldNameReceiptName As String = "ReceiptName"
	''' <summary>
	''' Each type constant pairs with the name constant above it. The methods below read row values
	''' through the name constants but set parameter types with SqlDbType literals, so a change to a
	''' column's type has to be made in both places.
	''' </summary>
	Public Const FieldTypeReceiptName As System.Data.SqlDbType = System.Data.SqlDbType.VarChar
	Public Const FieldNameReceiptOptionName As String = "ReceiptOptionName"
	Public Const FieldTypeReceiptOptionName As System.Data.SqlDbType = System.Data.SqlDbType.VarChar
	Public Const FieldNameReceiptOptionSortOrder As String = "ReceiptOptionSortOrder"
	''' <summary>
	''' ReceiptOptionSortOrder is the only column the argument-based overloads accept as nullable.
	''' The Bit column always gets a plain Boolean, which SqlClient sends as 0 or 1.
	''' </summary>
	Public Const FieldTypeReceiptOptionSortOrder As System.Data.SqlDbType = System.Data.SqlDbType.Int
	Public Const FieldNameReceiptOptionValue As String = "ReceiptOptionValue"
	Public Const FieldTypeReceiptOptionValue As System.Data.SqlDbType = System.Data.SqlDbType.Bit

#Region "Insert Method[s]"
	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Insert
	''' <summary>
	''' 	This method inserts a row to the PosReceiptOptions table.
	''' </summary>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Insert(ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ByVal intReceiptOptionSortOrder As Integer?, ByVal blnReceiptOptionValue As Boolean)
		' This self-contained overload opens a fresh connection for each call, so the insert runs
		' outside any transaction the caller may hold on another connection.
		Try
			Dim strSql = "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) VALUES (@ReceiptName, @ReceiptOptionName, @ReceiptOptionSortOrder, @ReceiptOptionValue)"
			' If opening the connection fails, for example because the server is unreachable, the
			' failure is wrapped by the general catch below like any other error.
			Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
					' Thirty seconds is the execution limit for this command. A statement blocked
					' longer than that raises a SqlException, which the catch wraps.
					scCommand.CommandTimeout = 30

					' Add parameters.
					scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
					scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName
					' A Nullable(Of Integer) with no value boxes to Nothing, and SqlClient treats
					' a parameter whose Value is Nothing as not supplied, so the statement would
					' fail. DBNull.Value sends an explicit SQL NULL instead. For example, Nothing
					' stores NULL and 5 stores 5.
					If (intReceiptOptionSortOrder.HasValue = False) Then
						scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = intReceiptOptionSortOrder
					End If
					scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = blnReceiptOptionValue

					' The affected-row count is discarded. A server-side rejection of the row,
					' such as a constraint violation, surfaces as an exception rather than as a
					' return value.
					scCommand.ExecuteNonQuery()
				End Using

				' The explicit Close runs before the Using block disposes the connection. Disposal
				' closes it as well, so the connection is released even when an exception skips
				' this line.
				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged, so the general catch below does not
			' turn an aborting thread into a database error.
			Throw
		Catch ex As Exception
			' Wrapping keeps the original exception as InnerException and puts the method and
			' table in front of its message. Callers that catch ApplicationException can still
			' reach the SqlException details.
			Throw New ApplicationException("clsDbPosReceiptOptions.Insert: Error inserting record to table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       InsertManualKeys
	''' <summary>
	''' 	This method inserts a row to the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPosReceiptOptions.clsDrPosReceiptOptions)
		' All four values are read from the row object by column name through the field-name
		' constants, so the row must answer to those four names.
		Try
			Dim strSql = "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) VALUES (@ReceiptName, @ReceiptOptionName, @ReceiptOptionSortOrder, @ReceiptOptionValue)"
			Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add parameters.
					scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
					scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptOptionName)
					' This overload has no HasValue check. Whatever the row's indexer returns
					' becomes the parameter Value directly, so the row has to supply DBNull.Value
					' for a missing sort order. A Nothing here would count as a missing parameter.
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptOptionSortOrder)
					scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = drRow(FieldNameReceiptOptionValue)

					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Insert: Error inserting record to table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Insert
	''' <summary>
	''' 	This method inserts a row to the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ByVal intReceiptOptionSortOrder As Integer?, ByVal blnReceiptOptionValue As Boolean)
		' The caller owns scConnection. It must already be open, because this overload never calls
		' Open, and it is left open afterwards so further commands can reuse it.
		Try
			Dim strSql = "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) VALUES (@ReceiptName, @ReceiptOptionName, @ReceiptOptionSortOrder, @ReceiptOptionValue)"
			' No transaction is attached here. If the caller has begun a local transaction on this
			' connection, SqlClient refuses to execute the command, so the overload taking
			' stTransaction is the one to use in that case.
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName
				' The sort order maps Nothing to DBNull.Value, as in the self-contained overload.
				If (intReceiptOptionSortOrder.HasValue = False) Then
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = intReceiptOptionSortOrder
				End If
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = blnReceiptOptionValue

				' Only the command is disposed when the Using block ends. The connection's
				' lifetime stays with the caller.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Insert: Error inserting record to table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       InsertManualKeys
	''' <summary>
	''' 	This method inserts a row to the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbPosReceiptOptions.clsDrPosReceiptOptions)
		' This overload pairs the caller-owned open connection with values taken from the row. The
		' row must supply DBNull.Value itself wherever a column should be NULL.
		Try
			Dim strSql = "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) VALUES (@ReceiptName, @ReceiptOptionName, @ReceiptOptionSortOrder, @ReceiptOptionValue)"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptOptionName)
				scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptOptionSortOrder)
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = drRow(FieldNameReceiptOptionValue)

				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Insert: Error inserting record to table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Insert
	''' <summary>
	''' 	This method inserts a row to the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ByVal intReceiptOptionSortOrder As Integer?, ByVal blnReceiptOptionValue As Boolean)
		' Passing stTransaction to the SqlCommand constructor enlists the insert in the caller's
		' transaction. The insert becomes permanent only when the caller commits, and a rollback
		' undoes it. The transaction must belong to scConnection.
		Try
			Dim strSql = "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) VALUES (@ReceiptName, @ReceiptOptionName, @ReceiptOptionSortOrder, @ReceiptOptionValue)"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName
				If (intReceiptOptionSortOrder.HasValue = False) Then
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = intReceiptOptionSortOrder
				End If
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = blnReceiptOptionValue

				' This method does not roll back on failure. The wrapped exception goes to the
				' caller, who decides whether to commit or roll back the surrounding transaction.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Insert: Error inserting record to table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       InsertManualKeys
	''' <summary>
	''' 	This method inserts a row to the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbPosReceiptOptions.clsDrPosReceiptOptions)
		' This is the transactional form of the row-based insert. It has the same open-connection
		' and matching-transaction preconditions as the argument-based transactional insert above.
		Try
			Dim strSql = "INSERT INTO [PosReceiptOptions] ([ReceiptName], [ReceiptOptionName], [ReceiptOptionSortOrder], [ReceiptOptionValue]) VALUES (@ReceiptName, @ReceiptOptionName, @ReceiptOptionSortOrder, @ReceiptOptionValue)"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptOptionName)
				scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptOptionSortOrder)
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = drRow(FieldNameReceiptOptionValue)

				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Insert: Error inserting record to table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Update Method[s]"
	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ByVal intReceiptOptionSortOrder As Integer?, ByVal blnReceiptOptionValue As Boolean)
		' Only the two non-key columns are rewritten. ReceiptName and ReceiptOptionName serve only
		' to locate rows in the WHERE clause and are never changed by this statement.
		Try
			' Example: the arguments ("Main", "Footer", Nothing, True) set the sort order to NULL
			' and the value to 1 on every row whose name pair equals ("Main", "Footer"). If no row
			' matches, nothing changes and no error is raised.
			Dim strSql = "UPDATE [PosReceiptOptions] SET [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder, [ReceiptOptionValue] = @ReceiptOptionValue WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add parameters.
					scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
					scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName
					' Nothing becomes DBNull.Value here so that the update writes NULL into the
					' sort order, instead of failing because a parameter is missing.
					If (intReceiptOptionSortOrder.HasValue = False) Then
						scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = intReceiptOptionSortOrder
					End If
					scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = blnReceiptOptionValue

					' The row count is discarded, so a caller cannot tell an update that matched
					' no row from one that changed a row.
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal drRow As clsDbPosReceiptOptions.clsDrPosReceiptOptions)
		' The key columns and the new values all come from the row object. The key values it holds
		' select the target row, and its other two values overwrite that row's stored ones.
		Try
			Dim strSql = "UPDATE [PosReceiptOptions] SET [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder, [ReceiptOptionValue] = @ReceiptOptionValue WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add parameters.
					scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
					scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptOptionName)
					' The value is passed through as the row returns it. A null sort order needs
					' DBNull.Value from the row, because no HasValue mapping happens in this
					' overload.
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptOptionSortOrder)
					scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = drRow(FieldNameReceiptOptionValue)

					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ParamArray aspParams() As SqlClient.SqlParameter)
		' The SET clause is built from whichever parameters the caller passes, so only those
		' columns change. Each parameter name, without its leading "@", must be a column of
		' PosReceiptOptions.
		Try
			' Predeclare variables.
			Dim asSetClause As New Generic.List(Of String)

			' Verify parameter names.
			For Each spParam In aspParams
				' The "@" check runs before any connection opens. Its ApplicationException is
				' caught by the general catch below and rethrown wrapped, so the caller sees the
				' Update prefix followed by this message.
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Example: the parameters @ReceiptOptionValue and @ReceiptOptionSortOrder give
				' "[ReceiptOptionValue] = @ReceiptOptionValue" and "[ReceiptOptionSortOrder] =
				' @ReceiptOptionSortOrder", joined with a comma in the order they were passed.
				asSetClause.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' With an empty ParamArray the SET clause is empty and the statement is invalid. The
			' server rejects it and the error arrives wrapped, so at least one updating parameter
			' is required.
			Dim strSql = "UPDATE [PosReceiptOptions] SET " & String.Join(", ", asSetClause.ToArray()) & " WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Add key parameters.
					scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
					' The key parameters are typed VarChar here, while each updating parameter
					' keeps the type and value the caller gave it. A SqlParameter that already
					' belongs to another command's collection makes AddRange throw, so fresh
					' instances are needed for each call.
					scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName

					' Add updating parameters.
					scCommand.Parameters.AddRange(aspParams)

					' The caller's parameters are bound only after the key parameters, but order
					' does not matter because SqlClient matches parameters by name.
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ByVal intReceiptOptionSortOrder As Integer?, ByVal blnReceiptOptionValue As Boolean)
		' This overload uses the caller's connection, which must already be open and is not closed
		' here. It runs without a transaction argument.
		Try
			Dim strSql = "UPDATE [PosReceiptOptions] SET [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder, [ReceiptOptionValue] = @ReceiptOptionValue WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName
				If (intReceiptOptionSortOrder.HasValue = False) Then
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = intReceiptOptionSortOrder
				End If
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = blnReceiptOptionValue

				' The affected-row count is ignored here too. Nothing in this overload checks
				' whether the key pair matched a row.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbPosReceiptOptions.clsDrPosReceiptOptions)
		' This update reads keys and values from the row and runs on the caller's open connection.
		' The same DBNull expectation for the sort order applies.
		Try
			Dim strSql = "UPDATE [PosReceiptOptions] SET [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder, [ReceiptOptionValue] = @ReceiptOptionValue WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptOptionName)
				scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptOptionSortOrder)
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = drRow(FieldNameReceiptOptionValue)

				' The command is disposed when the Using block ends, but the caller's connection
				' stays open for the commands that follow.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ParamArray aspParams As SqlClient.SqlParameter())
		' The SET clause is built as in the self-contained dynamic overload, but the update runs
		' on the caller's open connection and takes no transaction. A pending local transaction on
		' that connection would make execution fail.
		Try
			' Predeclare variables.
			Dim asSetClause As New Generic.List(Of String)

			' Verify parameter names.
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each SET entry uses the same name for column and parameter, so a parameter named
				' @ReceiptOptionValue writes the ReceiptOptionValue column.
				asSetClause.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' The key pair in the WHERE clause is bound below from strReceiptName and
			' strReceiptOptionName, not from the ParamArray. The ParamArray supplies only the SET
			' values.
			Dim strSql = "UPDATE [PosReceiptOptions] SET " & String.Join(", ", asSetClause.ToArray()) & " WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				' Add key parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName

				' Add updating parameters.
				scCommand.Parameters.AddRange(aspParams)

				' The caller's parameter objects stay in this command's collection until the
				' command is disposed at the end of the Using block.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String, ByVal intReceiptOptionSortOrder As Integer?, ByVal blnReceiptOptionValue As Boolean)
		' Enlisting in stTransaction ties this update to the caller's commit or rollback. The
		' transaction must have been started on scConnection, and scConnection must be open.
		Try
			Dim strSql = "UPDATE [PosReceiptOptions] SET [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder, [ReceiptOptionValue] = @ReceiptOptionValue WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = strReceiptName
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = strReceiptOptionName
				If (intReceiptOptionSortOrder.HasValue = False) Then
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = intReceiptOptionSortOrder
				End If
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = blnReceiptOptionValue

				' A failure is wrapped and passed to the caller without touching the transaction.
				' The caller chooses whether to roll back.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub

	''' -----------------------------------------------------------------------------------------------------------
	''' Name:       Update
	''' <summary>
	''' 	This method updates a row in the PosReceiptOptions table.
	''' </summary>
	''' <note>
	''' 	Please be certain to handle database exceptions when invoking this method
	''' </note>
	''' -----------------------------------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbPosReceiptOptions.clsDrPosReceiptOptions)
		' This transactional update takes its keys and values from the row. It follows the same
		' rules: an open connection, a transaction from that connection, and DBNull.Value from the
		' row for a null sort order.
		Try
			Dim strSql = "UPDATE [PosReceiptOptions] SET [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder, [ReceiptOptionValue] = @ReceiptOptionValue WHERE [ReceiptName] = @ReceiptName AND [ReceiptOptionName] = @ReceiptOptionName"
			Using scCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Add parameters.
				scCommand.Parameters.Add("@ReceiptName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptName)
				scCommand.Parameters.Add("@ReceiptOptionName", SqlDbType.VarChar).Value = drRow(FieldNameReceiptOptionName)
				scCommand.Parameters.Add("@ReceiptOptionSortOrder", SqlDbType.Int).Value = drRow(FieldNameReceiptOptionSortOrder)
				scCommand.Parameters.Add("@ReceiptOptionValue", SqlDbType.Bit).Value = drRow(FieldNameReceiptOptionValue)

				' If no row has the given key pair, the statement completes without error and the
				' enlisted transaction is unaffected.
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosReceiptOptions.Update: Error updating record in table ""PosReceiptOptions"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

End Class
