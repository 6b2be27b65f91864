Partial Friend NotInheritable Class clsRalbetoDbPackSize

#Region "Field Constants"

#End Region

#Region "Update Methods"

	'/ <summary>
	'/ Updates a record in the clsRalbetoDbPackSize table  with passed key values. Key values are NOT updated.
	'/ </summary>
	'/ <param name="scConnection">An existing SqlConnection object.</param>
	'/ <param name="intPackSizeID">Key parameter of type Integer.</param>
	'/ <param name="aspParams">Variable list of SqlParameters to specify new field values. Exclude key fields, Created, CreatedBy, ModifiedBy, and Modified as these values are set automatically.</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intPackSizeID As Integer, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Dim strSql As String

		Dim lstSetStatements As New List(Of String)

		Try

			' With no parameters the SET list stays empty. The statement then fails at the server
			' and surfaces as the wrapped ApplicationException below.
			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' The column name is the parameter name without its leading "@". For example,
				' "@PackSizeEnabled" gives "[PackSizeEnabled] = @PackSizeEnabled", so parameter
				' names must match column names exactly.
				lstSetStatements.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
			Next

			strSql = "UPDATE [PackSize] SET " & String.Join(", ", lstSetStatements.ToArray) & " WHERE [PackSizeID] = @PackSizeID"

			' Runs on the caller's connection, which must already be open. If that connection has
			' a pending local transaction, use the overload that takes the transaction, because
			' SqlClient rejects a command that omits it.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' In seconds, half the SqlClient default of 30. The time allowed for opening the
				' connection comes from the connection string instead.
				scCommand.CommandTimeout = 15

				scCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
				' The passed SqlParameter objects join this command's collection, so the same
				' instances cannot be handed to a second call. A caller parameter named
				' "@PackSizeID" would duplicate the key parameter added above.
				scCommand.Parameters.AddRange(aspParams)

				' The affected-row count is discarded, so an ID with no matching record completes
				' without error.
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every other failure is rethrown as an ApplicationException with the original as
			' InnerException. This includes the missing "@" error above and command timeouts.
			Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
		End Try

	End Sub
	'/ <summary>
	'/ Updates a record in the clsRalbetoDbPackSize table  with passed key values. Key values are NOT updated.
	'/ </summary>
	'/ <param name="scConnection">An existing SqlConnection object.</param>
	'/ <param name="stTransaction">Database SqlTransaction object.</param>
	'/ <param name="intPackSizeID">Key parameter of type Integer.</param>
	'/ <param name="aspParams">Variable list of SqlParameters to specify new field values. Exclude key fields, Created, CreatedBy, ModifiedBy, and Modified as these values are set automatically.</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPackSizeID As Integer, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Dim strSql As String

		Dim lstSetStatements As New List(Of String)

		Try

			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				lstSetStatements.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
			Next

			strSql = "UPDATE [PackSize] SET " & String.Join(", ", lstSetStatements.ToArray) & " WHERE [PackSizeID] = @PackSizeID"

			' The transaction must belong to scConnection. The caller keeps ownership of it and
			' decides on commit or rollback.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
		End Try

	End Sub
	'/ <summary>
	'/ Updates a record in the clsRalbetoDbPackSize table  with passed key values. Key values are NOT updated.
	'/ </summary>
	'/ <param name="scConnection">An existing SqlConnection object.</param>
	'/ <param name="stTransaction">Database SqlTransaction object.</param>
	'/ <param name="intPackSizeID">Key parameter of type Integer.</param>
	'/ <param name="strPackSizeDescription">Parameter of type String. Field mapped to column: [PackSizeDescription].</param>
	'/ <param name="blnPackSizeEnabled">Parameter of type Boolean. Field mapped to column: [PackSizeEnabled].</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPackSizeID As Integer, ByVal strPackSizeDescription As String, ByVal blnPackSizeEnabled As Boolean)
		Dim strSql As String

		Try

			strSql = "UPDATE [PackSize] SET [PackSizeDescription] = @PackSizeDescription, [PackSizeEnabled] = @PackSizeEnabled WHERE [PackSizeID] = @PackSizeID"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
				' No size is given, so it is taken from the length of the value. A Nothing
				' description is not turned into DBNull: the parameter then carries no value and
				' the server reports it as not supplied.
				scCommand.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
				scCommand.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
		End Try

	End Sub
	'/ <summary>
	'/ Updates a record in the PackSize table by a clsRalbetoDrPackSize object.
	'/ </summary>
	'/ <param name="scConnection">An existing SqlConnection object.</param>
	'/ <param name="stTransaction">Database SqlTransaction object.</param>
	'/ <param name="drRow">Required clsRalbetoDrPackSize object to update.</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbPackSize.clsRalbetoDrPackSize)
		Dim strSql As String

		Try
			strSql = "UPDATE [PackSize] SET [PackSizeDescription] = @PackSizeDescription, [PackSizeEnabled] = @PackSizeEnabled WHERE [PackSizeID] = @PackSizeID"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				' The key is read from the row itself, so the row's current PackSizeID decides
				' which record changes. Values are looked up through the field constants, so
				' renaming a column means changing the constants as well.
				scCommand.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow.Item(FieldNamePackSizeID)
				scCommand.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePackSizeDescription)
				scCommand.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNamePackSizeEnabled)

				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region "Get DataRow Methods"

	'/ <summary>
	'/ Gets a clsRalbetoDrPackSize object for the first row in the clsRalbetoDbPackSize table.
	'/ </summary>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataRow() As clsRalbetoDrPackSize
		Dim drReturn As clsRalbetoDrPackSize = Nothing

		Try
			' There is no WHERE or ORDER BY. The whole table is read, and "first" is whichever row
			' the server returns first, not a defined order.
			Dim strSql As String = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			' Each read opens its own connection from the global connection string, so it runs
			' outside any transaction the caller holds. Rows locked by such a transaction may
			' block it until the timeout.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsRalbetoDtPackSize
							daAdapter.Fill(dtTable)

							' Nothing is returned when the table is empty.
							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				' The Using block would also close the connection when it is disposed.
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function
	'/ <summary>
	'/ Gets a single clsRalbetoDrPackSize object using the passed WHERE parameters.
	'/ </summary>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDrPackSize
		Dim drReturn As clsRalbetoDrPackSize = Nothing

		Try
			Dim strSql As String
			Dim lstWhereStatements As New List(Of String)
			Dim strWhereClause As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Several parameters are joined with AND. For example, "@PackSizeEnabled" = True
				' and "@PackSizeDescription" = "Box" give "WHERE [PackSizeEnabled] =
				' @PackSizeEnabled AND [PackSizeDescription] = @PackSizeDescription".
				lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next

			' With no parameters there is no WHERE clause, and the result is the same as the
			' parameterless GetDataRow.
			If lstWhereStatements.Count > 0 Then
				strWhereClause = String.Join(" AND ", lstWhereStatements.ToArray)
				strSql = strSql & " WHERE " & strWhereClause
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsRalbetoDtPackSize
							daAdapter.Fill(dtTable)

							' Only the first matching row is kept, in server order. Nothing is
							' returned when no row matches.
							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function
	'/ <summary>
	'/ Gets a single clsRalbetoDrPackSize object.
	'/ </summary>
	'/ <param name="aspParams">SqlParameters to use for the WHERE clause. Warning: Placing LIKE wildcard characters such as "%" in these parameters may produce unexpected results.</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDrPackSize
		Dim drReturn As clsRalbetoDrPackSize = Nothing

		Try
			Dim strSql As String
			Dim lstWhereStatements As New List(Of String)
			Dim strWhereClause As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Only String values are compared with LIKE, and the wildcards come from the
				' caller. For example, "Box%" matches descriptions beginning with "Box", and "_"
				' or "[" inside a value also act as pattern characters. Other values use equality,
				' so a DBNull value matches no row, since "= NULL" is never true under the default
				' ANSI_NULLS setting.
				If TypeOf spParameter.Value Is String Then
					lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next

			If lstWhereStatements.Count > 0 Then
				strWhereClause = String.Join(" AND ", lstWhereStatements.ToArray)
				strSql = strSql & " WHERE " & strWhereClause
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsRalbetoDtPackSize
							daAdapter.Fill(dtTable)

							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	'/ <summary>
	'/ Gets a single clsRalbetoDrPackSize object for specified key parameters.
	'/ </summary>
	'/ <param name="intPackSizeID">Parameter of type Integer. Key field mapped to column: [PackSizeID].</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataRow(ByVal intPackSizeID As Integer) As clsRalbetoDrPackSize
		Dim drReturn As clsRalbetoDrPackSize = Nothing

		Try
			Dim strSql As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15

					' AddWithValue infers SqlDbType.Int from the Integer argument, matching the
					' explicit Int used by Update.
					scCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						Using dtTable As New clsRalbetoDtPackSize
							daAdapter.Fill(dtTable)

							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataRow: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

#End Region

#Region "Get DataTable Methods"

	'/ <summary>
	'/ Gets a clsRalbetoDtPackSize object for all rows in the clsRalbetoDbPackSize table.
	'/ </summary>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataTable() As clsRalbetoDbPackSize.clsRalbetoDtPackSize
		Dim dtReturn As clsRalbetoDtPackSize

		Try
			Dim strSql As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' An empty result gives an empty table, never Nothing. Any failure throws
						' before the Return, so an unassigned value is never returned.
						dtReturn = New clsRalbetoDtPackSize
						daAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function
	'/ <summary>
	'/ Gets a clsRalbetoDtPackSize object for all rows in the clsRalbetoDbPackSize table.
	'/ </summary>
	'/ <param name="strOrderBy">Sort order of the returned DataRows.</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbPackSize.clsRalbetoDtPackSize
		Dim dtReturn As clsRalbetoDtPackSize

		Try
			Dim strSql As String

			' strOrderBy is appended as SQL text, not as a parameter. It must be a valid ORDER BY
			' list such as "[PackSizeDescription], [PackSizeID] DESC".
			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtReturn = New clsRalbetoDtPackSize
						daAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function
	'/ <summary>
	'/ Gets a single clsRalbetoDtPackSize object.
	'/ </summary>
	'/ <param name="aspParams">SqlParameters to use for the WHERE clause. Warning: Placing LIKE wildcard characters such as "%" in these parameters may produce unexpected results.</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDtPackSize
		Dim dtReturn As clsRalbetoDtPackSize

		Try
			Dim strSql As String
			Dim lstWhereStatements As New List(Of String)
			Dim strWhereClause As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next

			' With no parameters every row is returned, the same as the parameterless
			' GetDataTable.
			If lstWhereStatements.Count > 0 Then
				strWhereClause = String.Join(" AND ", lstWhereStatements.ToArray)
				strSql = strSql & " WHERE " & strWhereClause
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtReturn = New clsRalbetoDtPackSize
						daAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function
	'/ <summary>
	'/ Gets a single clsRalbetoDtPackSize object.
	'/ </summary>
	'/ <param name="strOrderBy">Sort order of the returned DataRows.</param>
	'/ <param name="aspParams">SqlParameters to use for the WHERE clause. Warning: Placing LIKE wildcard characters such as "%" in these parameters may produce unexpected results.</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDtPackSize
		Dim dtReturn As clsRalbetoDtPackSize

		Try
			Dim strSql As String
			Dim lstWhereStatements As New List(Of String)
			Dim strWhereClause As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next

			If lstWhereStatements.Count > 0 Then
				strWhereClause = String.Join(" AND ", lstWhereStatements.ToArray)
				strSql = strSql & " WHERE " & strWhereClause
			End If

			' ORDER BY must follow the WHERE clause, so it is appended only after the filters. The
			' same text rules apply as in the unfiltered GetDataTableSort.
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtReturn = New clsRalbetoDtPackSize
						daAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	'/ <summary>
	'/ Gets a single clsRalbetoDtPackSize object.
	'/ </summary>
	'/ <param name="aspParams">SqlParameters to use for the WHERE clause. Warning: Misusing LIKE wildcard characters such as "%" in these parameters may produce unexpected results.</param>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDtPackSize
		Dim dtReturn As clsRalbetoDtPackSize

		Try
			Dim strSql As String
			Dim lstWhereStatements As New List(Of String)
			Dim strWhereClause As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Same rule as in GetDataRowLike: String values use LIKE with caller-supplied
				' wildcards, and all other values use equality.
				If TypeOf spParameter.Value Is String Then
					lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next

			If lstWhereStatements.Count > 0 Then
				strWhereClause = String.Join(" AND ", lstWhereStatements.ToArray)
				strSql = strSql & " WHERE " & strWhereClause
			End If

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtReturn = New clsRalbetoDtPackSize
						daAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function
	'/ <summary>
	'/ Gets a single clsRalbetoDtPackSize object.
	'/ </summary>
	'/ <param name="aspParams">SqlParameters to use for the WHERE clause. Warning: Misusing LIKE wildcard characters such as "%" in these parameters may produce unexpected results.</param>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbPackSize.clsRalbetoDtPackSize
		Dim dtReturn As clsRalbetoDtPackSize

		Try
			Dim strSql As String
			Dim lstWhereStatements As New List(Of String)
			Dim strWhereClause As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

			For Each spParameter As SqlClient.SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				If TypeOf spParameter.Value Is String Then
					lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					lstWhereStatements.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next

			If lstWhereStatements.Count > 0 Then
				strWhereClause = String.Join(" AND ", lstWhereStatements.ToArray)
				strSql = strSql & " WHERE " & strWhereClause
			End If

			' Appended after the LIKE filters for the same reason, and with the same text rules
			' for strOrderBy.
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtReturn = New clsRalbetoDtPackSize
						daAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	'/ <summary>
	'/ Gets a single clsRalbetoDtPackSize object for specified key parameters.
	'/ </summary>
	'/ <param name="intPackSizeID">Parameter of type Integer. Key field mapped to column: [PackSizeID].</param>
	'/ <remarks>
	'/ </remarks>
	Friend Shared Function GetDataTable(ByVal intPackSizeID As Integer) As clsRalbetoDbPackSize.clsRalbetoDtPackSize
		Dim dtReturn As clsRalbetoDtPackSize

		Try
			Dim strSql As String

			strSql = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize] WHERE [PackSizeID] = @PackSizeID"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15

					' AddWithValue infers SqlDbType.Int from the Integer argument. The returned
					' table holds every row with this ID, and is empty when there is none.
					scCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

					Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dtReturn = New clsRalbetoDtPackSize
						daAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPackSize.GetDataTable: Error retrieving data from table ""PackSize"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

#End Region

End Class
