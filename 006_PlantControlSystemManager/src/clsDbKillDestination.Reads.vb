' Reads rows of the KillDestination table into the typed containers clsDtKillDestination and
' clsDsKillDestination. Each method opens its own connection from
' modGlobals.Connection.PcsConnectionString, runs one SELECT of the same fifteen columns and
' closes the connection before returning. Filters take one of two forms: a single
' fldKillDestinationID key, or a ParamArray of SqlParameter objects whose names, with the '@'
' removed, become column names joined with AND. The Like variants use LIKE for string values and
' '=' for other values, while the other filtered variants always use '='. The Sort variants append
' an ORDER BY from ValidatedOrderBy, which checks the caller's text before it is put into the
' query. In every Get method, any failure other than a thread abort is rethrown as an
' ApplicationException that holds a method label and the original exception.
Partial Friend NotInheritable Class clsDbKillDestination
	
	
	''' <summary>
	''' Returns a strongly-typed DataTable.
	''' </summary>
	Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDestination
		' Everything below runs inside this Try, including the parameter-name check. So a rejected
		' name is wrapped a second time, in another ApplicationException, by the general Catch.
		Try
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]"

			' Holds one condition string for each parameter, in the order the caller passed them.
			Dim lstrWhere As New List(Of String)


			For Each sp As SqlClient.SqlParameter In aspParams
				' The parameter name also serves as the column name, so it must be '@' followed by
				' a real column of KillDestination. A name without '@' is rejected here, before
				' any connection is opened.
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' String values are matched with LIKE, so the caller controls the wildcards. For
				' example, "AB%" on @fldKillDestinationCode matches every code that starts with
				' AB, while a value with no wildcard is still matched as a pattern.
				If TypeOf sp.Value Is String Then
					' Trim removes '@' from both ends, so "@fldKillDestinationCode" gives
					' "[fldKillDestinationCode] LIKE @fldKillDestinationCode". The placeholder
					' keeps its '@' and is bound to this same parameter below.
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					' Any value that is not a String takes this equality branch, such as a number,
					' a Boolean or a Nothing value.
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			' The conditions are joined with AND, so all of them must hold. For example,
			' @fldKillDestinationState = "N%" plus @fldKillDestinationActive = True gives "WHERE
			' [fldKillDestinationState] LIKE @fldKillDestinationState AND
			' [fldKillDestinationActive] = @fldKillDestinationActive". With no parameters, no
			' WHERE is added and every row is returned.
			If lstrWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			' Each call uses a new connection. The nested Using blocks dispose the adapter,
			' command and connection even when Fill throws.
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					' Allows thirty seconds. A slower query raises a timeout, which the general
					' Catch below wraps.
					cmd.CommandTimeout = 30
					' These are the same SqlParameter objects the WHERE text was built from, so
					' each placeholder in the query has a bound value with the same name.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim dt As New clsDtKillDestination
						' The connection is already open, so Fill runs on it and leaves it open
						' until the Close below.
						da.Fill(dt)
						' The result is assigned through the function name. If any step above
						' throws, the method does not return a table, and the caller gets the
						' wrapped exception.
						GetDataTableLike = dt
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not hidden inside an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' Other failures are wrapped with the table name and keep the original as
			' InnerException. These include a bad parameter name and SQL errors such as an unknown
			' column. The label in the message reads GetDataTable for every method that returns a
			' table.
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Returns a strongly-typed DataTable.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDestination
		' Apart from the added ORDER BY, the query is built the same way as in GetDataTableLike,
		' with LIKE for string values.
		Try
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]"

			Dim lstrWhere As New List(Of String)


			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				If TypeOf sp.Value Is String Then
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			If lstrWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			' ORDER BY must follow WHERE. Like a rejected expression, that failure reaches the
			' caller as an ApplicationException.
			strQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

			' By this point the sort expression has already passed ValidatedOrderBy, so a rejected
			' expression never opens a connection.
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim dt As New clsDtKillDestination
						da.Fill(dt)
						GetDataTableLikeSort = dt
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a strongly-typed DataTable.
	''' </summary>
	Friend Shared Function GetDataTable( _
	lngfldKillDestinationID As Long _
	) As clsDtKillDestination
		Try
			' Single-key lookup. The ID is bound as a parameter, not joined into the text, and an
			' ID with no matching row gives an empty table, not an error.
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination] " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID"
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, which maps to
					' bigint.
					cmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim dt As New clsDtKillDestination
						da.Fill(dt)
						GetDataTable = dt
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Returns a strongly-typed DataTable.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
	strOrderBy As String, _
	lngfldKillDestinationID As Long _
	) As clsDtKillDestination
		Try
			' ValidatedOrderBy runs while this string is built, before the connection below is
			' opened. An invalid sort therefore fails without any call to the database.
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination] " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID " & _
				"ORDER BY " & ValidatedOrderBy(strOrderBy)
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim dt As New clsDtKillDestination
						da.Fill(dt)
						GetDataTableSort = dt
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsKillDestination
		Try
			' No filter is applied, so every row of KillDestination is read.
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]"
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						' Passing a source table name puts the rows into the DataSet table named
						' "KillDestination". Fill creates that table if the DataSet has no table
						' of that name.
						da.Fill(ds, "KillDestination")
						GetDataSet = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String) As clsDsKillDestination
		Try
			' Reads every row, sorted by the checked expression. As elsewhere, a rejected
			' expression is thrown before the connection is opened.
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]" & _
				" ORDER BY " & ValidatedOrderBy(strOrderBy)
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						GetDataSetSort = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDestination
		Try
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]"

			Dim lstrWhere As New List(Of String)


			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Unlike GetDataSetLike, every parameter is compared with '=', string values
				' included. A '%' in a value is therefore matched as a literal character, not as a
				' wildcard.
				lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			' With an empty parameter list, this gives the same query as the parameterless
			' GetDataSet.
			If lstrWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					' The bound parameters are the same objects named in the WHERE text, so names
					' and placeholders match one to one.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						GetDataSet = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDestination
		Try
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]"

			Dim lstrWhere As New List(Of String)


			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Uses equality only, as in the filtered GetDataSet; the sort is added after this
				' WHERE list.
				lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			If lstrWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			' An ArgumentException from ValidatedOrderBy is caught below and reaches the caller as
			' an ApplicationException with the GetDataSet label.
			strQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						GetDataSetSort = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDestination
		Try
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]"

			Dim lstrWhere As New List(Of String)


			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Here string values use LIKE, which is the only difference from the filtered
				' GetDataSet overload.
				If TypeOf sp.Value Is String Then
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			' Conditions are joined with AND, as in GetDataTableLike; with no parameters, every
			' row is read.
			If lstrWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						GetDataSetLike = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKillDestination
		' Combines both behaviours: string filters use LIKE, and the checked sort follows the
		' WHERE clause.
		Try
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination]"

			Dim lstrWhere As New List(Of String)


			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				If TypeOf sp.Value Is String Then
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			If lstrWhere.Count > 0 Then strQuery &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			' ORDER BY is appended after the WHERE clause. A rejected sort expression reaches the
			' caller as an ApplicationException; an empty one leaves the rows unsorted.
			strQuery &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					' Binds the same parameter objects the conditions were built from, LIKE and
					' equality ones alike.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						GetDataSetLikeSort = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Shared Function GetDataSet( _
	lngfldKillDestinationID As Long _
	) As clsDsKillDestination
		Try
			' Key lookup that returns a DataSet. The query matches GetDataTable's; only the
			' container differs.
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination] " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID"
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					' As in GetDataTable, the Long key is bound as a bigint parameter.
					cmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						GetDataSet = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort( _
	strOrderBy As String, _
	lngfldKillDestinationID As Long _
	) As clsDsKillDestination
		Try
			' The key filter and the sort are both fixed in this one string. The WHERE part has no
			' trailing space, so the ORDER BY text supplies its own leading space.
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination] " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID" & _
				" ORDER BY " & ValidatedOrderBy(strOrderBy)
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						GetDataSetSort = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataSet: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a strongly-typed DataSet.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
	lngfldKillDestinationID As Long _
	) As clsDsKillDestination
		Try
			' Same query and binding as the keyed GetDataSet; failures are labelled GetRecord
			' instead of GetDataSet.
			Dim strQuery As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] " & _
				"FROM [KillDestination] " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID"
			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strQuery, cn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						Dim ds As New clsDsKillDestination
						da.Fill(ds, "KillDestination")
						' Rows land in the "KillDestination" table of the returned DataSet; if the
						' ID matches no row, that table is empty.
						GetRecord = ds
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetRecord: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Allows only column names, brackets, commas, dots and spaces in a sort expression.
	''' </summary>
	Private Shared Function ValidatedOrderBy(strOrderBy As String) As String
		' Only column names, each with an optional ASC or DESC, are allowed. So
		' "[fldKillDestinationName] DESC, fldKillDestinationCode" passes, while a semicolon,
		' quote, hyphen or parenthesis fails. Nothing and "" skip or pass the check and leave the
		' rows unsorted.
		If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			' The ArgumentException is thrown here without wrapping. Every caller in this class
			' calls this method inside its Try, where the general Catch turns it into an
			' ApplicationException.
			Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
		End If
		' Only text that is Nothing, or that matched SortListOrBlankPattern, reaches OrderByTerm.
		' Callers append its result directly after "ORDER BY ".
		Return OrderByTerm(strOrderBy)
	End Function

End Class
