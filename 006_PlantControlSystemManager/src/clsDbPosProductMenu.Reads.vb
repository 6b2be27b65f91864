' Reads rows of the PosProductMenu SQL Server table into a single typed row, a typed DataTable or
' a typed DataSet. Every method selects the same seventeen columns. The filtered variants take
' SqlParameters whose names also serve as column names, join one clause per parameter with AND,
' and bind those same objects to the command; the "Like" variants compare String values with LIKE,
' and the "Sort" variants append ORDER BY with the text from OrderByTerm. Each call opens its own
' connection from modGlobals.Connection.PcsConnectionString, so calls share no state. Failures
' other than thread aborts reach the caller as an ApplicationException that wraps the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosProductMenu

	''' <summary>
	''' Retrieve one row of data from the PosProductMenu table.
	''' </summary>
	''' <returns>A clsDrPosProductMenu object filled with one row of data, or NOTHING if no data was found.</returns>
	Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosProductMenu

		' Stays Nothing unless the query returns at least one row, so callers must test the result
		' for Nothing; a missing match raises no exception.
		Dim drPosProductMenu As clsDrPosProductMenu = Nothing

		Try

			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			Dim aryWhereClauses As New List(Of String)

			' Each parameter name becomes both the column and the placeholder: "@ProductMenuPage"
			' yields "[ProductMenuPage] = @ProductMenuPage". The name must therefore match a
			' column of PosProductMenu, or the server rejects the query. An empty array adds no
			' clause, and the query then reads the whole table.
			For Each spParam As SqlParameter In aspParams
				' The check runs inside the Try. Its ApplicationException is caught by the general
				' handler below and reaches the caller wrapped in a second ApplicationException,
				' with this message on the inner exception.
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim("@"c) removes @ from both ends of the name, not just the leading one, so
				' "@ProductMenuPage" gives the column ProductMenuPage.
				aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If (aryWhereClauses.Count > 0) Then
				' The parameters @ProductMenuPage and @ProductMenuParentGuid give " WHERE
				' [ProductMenuPage] = @ProductMenuPage AND [ProductMenuParentGuid] =
				' @ProductMenuParentGuid", so a row must match every parameter to be returned.
				strSql &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			End If

			' A new connection is opened for each call and released when the Using block ends, so
			' no connection is held between calls.
			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					' The timeout is in seconds. A slower query raises a SqlException, which the
					' general catch below wraps.
					objCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached here and supply the
					' values for the placeholders written into the WHERE clause above.
					objCommand.Parameters.AddRange(aspParams)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						Using dt As New clsDtPosProductMenu

							' When nothing matches, Fill adds no rows and raises no error, which
							' leaves the row variable at Nothing.
							objDataAdapter.Fill(dt)

							' With no ORDER BY, which of several matching rows comes first depends
							' on the order the server returns them. The cast only succeeds if the
							' typed table produces clsDrPosProductMenu rows.
							If (dt.Rows.Count > 0) Then drPosProductMenu = CType(dt.Rows(0), clsDrPosProductMenu)

						End Using
					End Using
				End Using

				' Leaving the Using block also closes the connection, including when an exception
				' skips this call.
				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged so they are not reported as data errors.
			Throw
		Catch ex As Exception
			' Every other failure, from SQL errors to the parameter-name check above, is wrapped
			' with the table name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

		Return drPosProductMenu

	End Function

	''' <summary>
	''' Retrieve one row of data from the PosProductMenu table.
	''' </summary>
	''' <returns>A clsDrPosProductMenu object filled with one row of data, or NOTHING if no data was found.</returns>
	Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosProductMenu

		' Returns the first matching row or Nothing, in the same way as the equality overload;
		' only the comparison operator per parameter differs.
		Dim drPosProductMenu As clsDrPosProductMenu = Nothing

		Try

			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			Dim aryWhereClauses As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a String value switches the clause to LIKE, so any wildcards must be in the
				' value itself. For example, "Cof%" on @ProductMenuText matches texts that start
				' with Cof. Guid, numeric and other non-String values still compare with "=".
				If (TypeOf (spParam.Value) Is String) Then
					' With @ProductMenuText = "Cof%" the clause is "[ProductMenuText] LIKE
					' @ProductMenuText", and the value is bound as a parameter rather than written
					' into the SQL text.
					aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aryWhereClauses.Count > 0) Then
				strSql &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					' The command carries both LIKE and "=" parameters; the operator used for each
					' was chosen above from its value's type.
					objCommand.Parameters.AddRange(aspParams)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						Using dt As New clsDtPosProductMenu

							objDataAdapter.Fill(dt)

							' A LIKE pattern can match many rows, but only the first one returned
							' is kept.
							If (dt.Rows.Count > 0) Then drPosProductMenu = CType(dt.Rows(0), clsDrPosProductMenu)

						End Using
					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped like the other reads, so callers can catch ApplicationException for any
			' failure in this method.
			Throw New ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

		Return drPosProductMenu

	End Function

	''' <summary>
	''' Retrieve one row of data from the PosProductMenu table.
	''' </summary>
	''' <param name="guidProductMenuGuid">A Guid value containing the ProductMenuGuid to retrieve.</param>
	''' <returns>A clsDrPosProductMenu object filled with one row of data, or NOTHING if no data was found.</returns>
	Friend Overloads Shared Function GetDataRow(ByVal guidProductMenuGuid As Guid) As clsDrPosProductMenu

		' Stays Nothing when no row carries the given Guid.
		Dim drPosProductMenu As clsDrPosProductMenu = Nothing

		Try

			' The filter column is fixed here, unlike the ParamArray overloads, so the only
			' parameter that can be bound is @ProductMenuGuid.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					' AddWithValue infers the SQL uniqueidentifier type from the Guid value.
					objCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						Using dt As New clsDtPosProductMenu

							objDataAdapter.Fill(dt)

							' If several rows share this Guid, only the first one returned is
							' kept.
							If (dt.Rows.Count > 0) Then drPosProductMenu = CType(dt.Rows(0), clsDrPosProductMenu)

						End Using
					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

		Return drPosProductMenu

	End Function

	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <returns>A clsDtPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataTable() As clsDtPosProductMenu

		Try

			' With no WHERE clause, every row of the table is read in the order the server returns
			' them.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						' The table is not wrapped in a Using block, unlike in GetDataRow, because
						' it is handed back and the caller owns it.
						Dim dt As New clsDtPosProductMenu

						objDataAdapter.Fill(dt)

						' Assigning to the function name sets the return value. It is only reached
						' after Fill succeeds, since any exception leaves through the catch
						' instead.
						GetDataTable = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <param name="strOrderBy">A String value containing a valid SQL ORDER BY clause.</param>
	''' <returns>A clsDtPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosProductMenu

		Try

			' strOrderBy is appended verbatim after ORDER BY and must be the clause body only,
			' e.g. "[ProductMenuPage], [ProductMenuYPos]".
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] ORDER BY " & OrderByTerm(strOrderBy)

			' The ORDER BY text is the only part of this query not made of fixed strings, so a
			' malformed value shows up as a SqlException wrapped by the catch below.
			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						Dim dt As New clsDtPosProductMenu

						objDataAdapter.Fill(dt)

						GetDataTableSort = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			' Thread aborts pass through unwrapped, as in the other reads.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <returns>A clsDtPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

		Try

			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			' The same equality filter as GetDataRow, but every matching row is kept instead of
			' only the first.
			Dim aryWhereClauses As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter adds one "=" condition, for example "[ProductMenuParentGuid] =
				' @ProductMenuParentGuid".
				aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If (aryWhereClauses.Count > 0) Then
				strSql &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					' The parameters attached here must be the same set the WHERE text was built
					' from, or a placeholder would lack its value.
					objCommand.Parameters.AddRange(aspParams)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)

						Dim dt As New clsDtPosProductMenu

						' When nothing matches, the returned table is empty rather than Nothing.
						objDataAdapter.Fill(dt)

						GetDataTable = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <param name="strOrderBy">A String value containing a valid SQL ORDER BY clause.</param>
	''' <returns>A clsDtPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

		Try

			' Filtering and sorting are combined here: the WHERE clause is built first and ORDER
			' BY is appended after it.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			Dim aryWhereClauses As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same name-to-column mapping as in the unsorted overload.
				aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If (aryWhereClauses.Count > 0) Then
				strSql &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			End If

			' ORDER BY must follow WHERE in SQL, which is why it is appended only after the
			' filter. Passing @ProductMenuParentGuid with the order "[ProductMenuPage]" gives "...
			' WHERE [ProductMenuParentGuid] = @ProductMenuParentGuid ORDER BY [ProductMenuPage]".
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddRange(aspParams)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)

						' The caller receives this filtered, sorted table and owns it.
						Dim dt As New clsDtPosProductMenu

						objDataAdapter.Fill(dt)

						GetDataTableSort = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <returns>A clsDtPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

		Try

			' Returns all rows matching every condition; String values use LIKE and all other
			' values use "=".
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			Dim aryWhereClauses As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The value's runtime type, not the column, decides the operator, so a Guid column
				' filtered by a Guid value compares with "=".
				If (TypeOf (spParam.Value) Is String) Then
					aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aryWhereClauses.Count > 0) Then
				strSql &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddRange(aspParams)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)

						Dim dt As New clsDtPosProductMenu

						' Fill returns every row the patterns match; an empty result gives an
						' empty table.
						objDataAdapter.Fill(dt)

						GetDataTableLike = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <param name="strOrderBy">A String value containing a valid SQL ORDER BY clause.</param>
	''' <returns>A clsDtPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

		Try

			' Combines the LIKE/"=" filter of GetDataTableLike with the ordering of
			' GetDataTableSort.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			Dim aryWhereClauses As New List(Of String)

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A String value such as "%Tea%" makes the clause "[ProductMenuText] LIKE
				' @ProductMenuText", which matches any text containing Tea.
				If (TypeOf (spParam.Value) Is String) Then
					aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aryWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aryWhereClauses.Count > 0) Then
				strSql &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
			End If

			' Appended after the WHERE clause, as SQL requires.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddRange(aspParams)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)

						Dim dt As New clsDtPosProductMenu

						' Matching rows arrive in the order given by the ORDER BY text.
						objDataAdapter.Fill(dt)

						GetDataTableLikeSort = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve the data for one ProductMenuGuid from the PosProductMenu table.
	''' </summary>
	''' <param name="guidProductMenuGuid">A Guid value containing the ProductMenuGuid to retrieve.</param>
	''' <returns>A clsDtPosProductMenu object filled with the matching data; empty if no data was found.</returns>
	Friend Overloads Shared Function GetDataTable(ByVal guidProductMenuGuid As Guid) As clsDtPosProductMenu

		Try

			' Same fixed Guid filter as GetDataRow(Guid), but every row with that Guid is returned
			' in a table instead of only the first.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					' The parameter name matches the placeholder in the SQL text exactly; the Guid
					' is bound as uniqueidentifier.
					objCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						Dim dt As New clsDtPosProductMenu

						objDataAdapter.Fill(dt)

						' When no row has the Guid, the table is returned empty, not Nothing.
						GetDataTable = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve the data for one ProductMenuGuid from the PosProductMenu table.
	''' </summary>
	''' <param name="strOrderBy">A String value containing a valid SQL ORDER BY clause.</param>
	''' <param name="guidProductMenuGuid">A Guid value containing the ProductMenuGuid to retrieve.</param>
	''' <returns>A clsDtPosProductMenu object filled with the matching data; empty if no data was found.</returns>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidProductMenuGuid As Guid) As clsDtPosProductMenu

		Try

			' The ORDER BY text only affects the result when several rows share the Guid.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					' The ORDER BY text is part of the SQL string, while the Guid is bound as a
					' parameter.
					objCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						Dim dt As New clsDtPosProductMenu

						objDataAdapter.Fill(dt)

						' The caller owns the returned table.
						GetDataTableSort = dt

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <returns>A clsDsPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataSet() As clsDsPosProductMenu

		Try

			' Reads the whole table with no filter or order.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						' The typed DataSet is not wrapped in a Using block, because it is
						' returned and the caller owns it.
						Dim ds As New clsDsPosProductMenu

						' Passing the table name makes Fill load the DataTable named
						' PosProductMenu inside the DataSet, or create one with that name if the
						' DataSet has none.
						objDataAdapter.Fill(ds, "PosProductMenu")

						GetDataSet = ds

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped with the table name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve data from the PosProductMenu table.
	''' </summary>
	''' <param name="strOrderBy">A String value containing a valid SQL ORDER BY clause.</param>
	''' <returns>A clsDsPosProductMenu object filled with data.</returns>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosProductMenu

		Try

			' strOrderBy is appended verbatim after ORDER BY. It must be a clause body such as
			' "[ProductMenuPage]", or the query fails; an empty one leaves the rows unsorted.
			Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlClient.SqlCommand(strSql, objConnection)
					objCommand.CommandTimeout = 30
					Using objDataAdapter As New SqlClient.SqlDataAdapter(objCommand)
						' As in GetDataSet, the caller owns the returned DataSet.
						Dim ds As New clsDsPosProductMenu

						' The sorted rows go into the DataTable named PosProductMenu, so the
						' ordering from the query is kept in that table.
						objDataAdapter.Fill(ds, "PosProductMenu")

						GetDataSetSort = ds

					End Using
				End Using

				objConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			' Thread aborts are rethrown without wrapping.
			Throw
		Catch ex As Exception
			' All other failures, including a rejected ORDER BY text, reach the caller as an
			' ApplicationException.
			Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
		End Try

	End Function


End Class		'clsDbPosProductMenu
