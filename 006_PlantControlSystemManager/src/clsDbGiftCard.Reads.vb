Option Explicit On
Option Infer Off
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGiftCard

	' Return data row
	Friend Shared Function GetDataRow(ByVal intGiftCardID As Integer) As clsDrGiftCard

		' Define return value
		Dim drGiftCard As clsDrGiftCard = Nothing

		Try
			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard] " & _
			  "WHERE [GiftCardID] = @GiftCardID"

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				' The query must finish within 30 seconds. A timeout raises a SqlException, which
				' the handler below wraps in an ApplicationException.
				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Using dtGiftCard As New clsDbGiftCard.clsDtGiftCard
							' The connection is already open, so Fill leaves it open. The
							' enclosing Using block closes it.
							sqlAdapter.Fill(dtGiftCard)

							' Get row from table
							If dtGiftCard.Rows.Count > 0 Then
								' Only the first row is taken. The cast works only because
								' clsDtGiftCard produces clsDrGiftCard rows.
								drGiftCard = CType(dtGiftCard.Rows(0), clsDbGiftCard.clsDrGiftCard)
							End If
						End Using
					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrowing keeps a thread abort as its own type, so the general handler below never
			' wraps it in an ApplicationException.
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataRow: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

		' This is Nothing when no card has the given ID, so callers must test for Nothing before
		' reading fields.
		Return drGiftCard

	End Function

	' Return data table
	Friend Shared Function GetDataTable() As clsDbGiftCard.clsDtGiftCard

		Try
			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						' Returning from inside the Using blocks still disposes the adapter, the
						' command and the connection in turn.
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' strOrderBy is appended as is after ORDER BY, so it must be a valid sort list over GiftCard
	''' columns, for example "[Code] DESC". An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbGiftCard.clsDtGiftCard

		Try
			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard] ORDER BY " & OrderByTerm(strOrderBy)

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Each parameter becomes an equality test on the column named by its parameter name without
	''' the '@'. All tests are joined with AND. With no parameters every row is returned.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCard.clsDtGiftCard

		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the general handler below catches it and
					' wraps it again with the method prefix.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Trim strips '@' from both ends, so "@Code" yields the column [Code].
			If strWhereClause.Count > 0 Then
				' For example, parameters "@Code" and "@Active" give "WHERE [Code] = @Code AND
				' [Active] = @Active", so a row must match every value.
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				' Each SqlParameter can belong to only one parameter collection. After AddRange it
				' stays in this command's collection, so callers pass new parameter objects on
				' every call.
				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' The filter is built the same way as in GetDataTable with parameters. strOrderBy follows the
	''' same rule as in the unfiltered sort.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCard.clsDtGiftCard

		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereClause.Count > 0 Then
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If
			' ORDER BY is appended after the WHERE clause because SQL Server requires that order.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data table
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCard.clsDtGiftCard

		' Strings are matched with LIKE, and all other values are matched with equality.
		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				If TypeOf (spParam.Value) Is String Then
					' The caller supplies any wildcards in the value. For example, a value of
					' "AB%" for "@Code" matches every code starting with AB. A string without
					' wildcards behaves like an equality test.
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' A DBNull value is not a String, so it lands here as "= NULL". Under the
					' default ANSI_NULLS setting that test is never true, so no rows match.
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClause.Count > 0 Then
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data table
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCard.clsDtGiftCard

		' This combines the LIKE filter of GetDataTableLike with the ORDER BY rule of
		' GetDataTableSort.
		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				If TypeOf (spParam.Value) Is String Then
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClause.Count > 0 Then
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If
			' ORDER BY must come after the WHERE clause, so this is appended last.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data table
	Friend Shared Function GetDataTable(ByVal intGiftCardID As Integer) As clsDbGiftCard.clsDtGiftCard

		' This returns a typed table rather than a row. It is empty, not Nothing, when no card has
		' the given ID.
		Try
			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard] " & _
			  "WHERE [GiftCardID] = @GiftCardID"

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data table
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intGiftCardID As Integer) As clsDbGiftCard.clsDtGiftCard

		' The ID filter is parameterized, but strOrderBy is still appended as is. The sort only
		' affects the result when more than one row shares the ID.
		Try
			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard] " & _
			  "WHERE [GiftCardID] = @GiftCardID " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)

					' Get the data into a datatable
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						' Define return value
						Dim dtGiftCard As New clsDbGiftCard.clsDtGiftCard
						sqlAdapter.Fill(dtGiftCard)

						' Return value
						Return dtGiftCard

					End Using
				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error retrieving data
			Throw New ApplicationException("clsDbGiftCard.GetDataTable: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

#Region " Return data set "
	' Return data set
	Friend Shared Function GetDataSet() As clsDsGiftCard

		Try
			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Get the data into a data set
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						Dim dsGiftCard As New clsDsGiftCard
						' Fill loads the rows into the data set's table named "GiftCard" and
						' creates that table if it is absent. Renaming either side splits the rows
						' from the typed table.
						sqlAdapter.Fill(dsGiftCard, "GiftCard")

						' Return value
						Return dsGiftCard
					End Using

				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The original exception is kept as InnerException. Its message is added after the
			' method prefix so the failing call can be identified.
			Throw New ApplicationException("clsDbGiftCard.GetDataSet: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data set
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsGiftCard

		Try
			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard] ORDER BY " & OrderByTerm(strOrderBy)

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Get the data into a data set
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						Dim dsGiftCard As New clsDsGiftCard
						sqlAdapter.Fill(dsGiftCard, "GiftCard")

						' Return value
						Return dsGiftCard
					End Using

				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGiftCard.GetDataSet: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data set
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

		' Each parameter becomes an equality test on the column named by its parameter name
		' without the '@'. All tests are joined with AND, and the matching rows are returned in a
		' data set.
		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the caller receives it wrapped again with
					' the "GetDataSet" prefix.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' With no parameters the WHERE clause is left off, and the whole table is loaded into
			' the data set.
			If strWhereClause.Count > 0 Then
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a data set
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						Dim dsGiftCard As New clsDsGiftCard
						sqlAdapter.Fill(dsGiftCard, "GiftCard")

						' Return value
						Return dsGiftCard
					End Using

				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGiftCard.GetDataSet: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data set
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereClause.Count > 0 Then
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If
			' The sort list follows the WHERE clause.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a data set
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						Dim dsGiftCard As New clsDsGiftCard
						sqlAdapter.Fill(dsGiftCard, "GiftCard")

						' Return value
						Return dsGiftCard
					End Using

				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGiftCard.GetDataSet: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data set
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				If TypeOf (spParam.Value) Is String Then
					' As in GetDataTableLike, a String value is matched with LIKE, so wildcards in
					' the value widen the match. Every other value type uses equality.
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClause.Count > 0 Then
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a data set
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						Dim dsGiftCard As New clsDsGiftCard
						sqlAdapter.Fill(dsGiftCard, "GiftCard")

						' Return value
						Return dsGiftCard
					End Using

				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGiftCard.GetDataSet: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

	' Return data set
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard

		Try
			Dim spParam As SqlParameter
			Dim strWhereClause As New List(Of String)

			' Define the query that will pull back the requested rows
			Dim strQuery As String = _
			  "SELECT [GiftCardID], " & _
			  "[Code], " & _
			  "[Created], " & _
			  "[Activated], " & _
			  "[InitialValue], " & _
			  "[CurrentValue], " & _
			  "[Active] " & _
			  "FROM [GiftCard]"

			' Add parameters
			For Each spParam In aspParams
				' Validate parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Add to WHERE clause
				If TypeOf (spParam.Value) Is String Then
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClause.Count > 0 Then
				strQuery &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
			End If
			' ORDER BY must come after the WHERE clause, and strOrderBy is inserted as is.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Connect to database
			Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open connection
				sqlConnection.Open()

				Using sqlCommand As New SqlCommand(strQuery, sqlConnection)
					sqlCommand.CommandTimeout = 30

					' Add parameters
					sqlCommand.Parameters.AddRange(aspParams)

					' Get the data into a data set
					Using sqlAdapter As New SqlDataAdapter(sqlCommand)
						Dim dsGiftCard As New clsDsGiftCard
						sqlAdapter.Fill(dsGiftCard, "GiftCard")

						' Return value
						Return dsGiftCard
					End Using

				End Using

				' Close connection
				sqlConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGiftCard.GetDataSet: " & _
			  "Error retrieving data from table ""GiftCard"": " & ex.Message, ex)

		End Try

	End Function

#End Region

End Class
