Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosAdvert

	''' <summary>Returns all records from the database table "PosAdvert".</summary>
	''' <param name="strOrderBy">A fragment of a SQL statement defining the sort order of the retrieved records.</param>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosAdvert

		' A shared reader with no state of its own. Each call opens its own connection from
		' modGlobals.Connection.PcsConnectionString and closes it before returning, so callers
		' hold nothing open afterwards.
		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String

		Try

			' strOrderBy is appended as it stands after ORDER BY, so it must be a complete sort
			' list such as "[AdvertFileName] DESC".
			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert] ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				' Fill leaves open a connection it finds open, so opening it here makes the Close
				' below do the closing. The Using block still closes it if Fill throws.
				scConnection.Open()
				' In seconds. A query that runs longer fails with a timeout, which is wrapped like
				' any other error.
				scCommand.CommandTimeout = 30

				dsPosAdvert = New clsDsPosAdvert
				' Fill maps the result to the DataTable named "PosAdvert" in the dataset, adding
				' one if none exists by that name.
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			' A thread abort is rethrown unchanged so that it is not wrapped as an
			' ApplicationException like every other failure.
			Throw
		Catch pEx As Exception

			' Every other failure, including a bad parameter name or sort fragment from the
			' caller, reaches the caller as an ApplicationException whose inner exception is the
			' original one.
			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		' Only reached after Fill succeeds, so the result is never Nothing; when no row matches it
		' holds an empty table.
		Return dsPosAdvert

	End Function

	''' <overloads>Returns records from the database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns records from the database table "PosAdvert" based on the criteria given.</summary>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the records.</param>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

		' Builds an equality filter from the parameters, then runs it on a fresh connection.
		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]"

			' Each parameter name doubles as the column name: "@AdvertEnabled" yields
			' "[AdvertEnabled] = @AdvertEnabled". Every name must therefore match a PosAdvert
			' column exactly.
			For Each spParam As SqlParameter In aspParams
				' A name without the leading @ is rejected before any connection is opened. The
				' ApplicationException thrown here is itself caught below and wrapped a second
				' time.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				' Trim strips @ from both ends, so "@AdvertLength@" still yields the column
				' [AdvertLength].
				strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
							spParam.ParameterName)
			Next

			' With no parameters there is no WHERE clause and every row is returned. Conditions
			' are joined with AND, so each extra parameter narrows the result.
			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				' A parameter whose Value is DBNull.Value matches no row, because "= NULL" is
				' never true with ANSI_NULLS on, which is the SqlClient default.
				scCommand.Parameters.AddRange(aspParams)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function
	''' <overloads>Returns records from the database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns records from the database table "PosAdvert" based on the criteria given.</summary>
	''' <param name="strOrderBy">A fragment of a SQL statement defining the sort order of the retrieved records.</param>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the records.</param>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
				ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
							spParam.ParameterName)
			Next

			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			' Appended after the WHERE clause so that ORDER BY stays last, as SQL requires.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function

	''' <overloads>Returns records from the database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns records from the database table "PosAdvert" based on the criteria given. Any string parameters are compared to the database values using the "LIKE" operator.</summary>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the records.</param>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

		' Builds the filter like GetDataSet, except that string values are compared with LIKE.
		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				' The choice goes by the runtime type of Value, not by SqlDbType. Any String value
				' becomes a LIKE pattern, so % and _ inside it act as wildcards. A Guid, a number
				' or DBNull.Value still uses "=".
				If TypeOf spParam.Value Is String Then
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
								spParam.ParameterName)
				Else
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
								spParam.ParameterName)
				End If
			Next

			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function
	''' <overloads>Returns records from the database table "PosAdvert" based on the criteria given. Any string parameters are compared to the database values using the "LIKE" operator.</overloads>
	''' <summary>Returns records from the database table "PosAdvert" based on the criteria given. Any string parameters are compared to the database values using the "LIKE" operator.</summary>
	''' <param name="strOrderBy">A fragment of a SQL statement defining the sort order of the retrieved records.</param>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the records.</param>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
				ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				' String values become LIKE patterns and all others use "="; the decision is made
				' from Value's runtime type.
				If TypeOf spParam.Value Is String Then
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
								spParam.ParameterName)
				Else
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
								spParam.ParameterName)
				End If
			Next

			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function

	''' <overloads>Returns the record from the database table "PosAdvert" with the given primary key values.</overloads>
	''' <summary>Returns the record from the database table "PosAdvert" with the given primary key value.</summary>
	Friend Shared Function GetDataSet(ByVal guidAdvertGuid As Guid) As clsDsPosAdvert

		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String

		Try

			strSQL = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]" & _
					" WHERE " & _
						"[AdvertGuid] = @AdvertGuid"

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid argument.
				scCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function

	''' <overloads>Returns the record from the database table "PosAdvert" with the given primary key values.</overloads>
	''' <summary>Returns the record from the database table "PosAdvert" with the given primary key value.</summary>
	''' <param name="strOrderBy">A fragment of a SQL statement defining the sort order of the retrieved records.</param>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
				ByVal guidAdvertGuid As Guid) As clsDsPosAdvert

		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String

		Try

			' ORDER BY here only orders the rows sharing this AdvertGuid.
			strSQL = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]" & _
					" WHERE " & _
						"[AdvertGuid] = @AdvertGuid" & _
					" ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function

	''' <summary>Returns the record from the database table "PosAdvert" with the given primary key values.</summary>
	''' <param name="guidAdvertGuid">The value of the "AdvertGuid" primary key field of the record to be retrieved.</param>
	Friend Shared Function GetRecord(ByVal guidAdvertGuid As Guid) As clsDsPosAdvert

		' Runs the same query as GetDataSet(Guid); only the method name in the error message
		' differs.
		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]" & _
					" WHERE " & _
						"[AdvertGuid] = @AdvertGuid"

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function

	''' <overloads>Returns the record from the database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns the record from the database table "PosAdvert" based on the criteria given.</summary>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the record.</param>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

		' Returns a dataset holding every matching row, and every row when no parameters are
		' given, so the caller chooses the record from the table.
		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
							spParam.ParameterName)
			Next

			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function
	''' <overloads>Returns the record from the database table "PosAdvert" based on the criteria given. Any string parameters are compared to the database values using the "LIKE" operator.</overloads>
	''' <summary>Returns the record from the database table "PosAdvert" based on the criteria given. Any string parameters are compared to the database values using the "LIKE" operator.</summary>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the record.</param>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

		' Returns every matching row, and every row when no parameters are given.
		Dim dsPosAdvert As clsDsPosAdvert
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
								spParam.ParameterName)
				Else
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
								spParam.ParameterName)
				End If
			Next

			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString), _
					scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scConnection.Open()
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				dsPosAdvert = New clsDsPosAdvert
				sdaAdapter.Fill(dsPosAdvert, "PosAdvert")

				scConnection.Close()
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dsPosAdvert

	End Function

	''' <overloads>Returns the first record from a database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns the first record from the database table "PosAdvert".</summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPosAdvert

		' Runs on the caller's connection and never closes or disposes it. Fill opens the
		' connection if it is closed and closes it again afterwards, so it is left as it was
		' found. The connection must not be Nothing.
		Dim drPosAdvert As clsDrPosAdvert = Nothing
		Dim strSQL As String

		Try

			' No ORDER BY is sent, so SQL Server does not promise which row comes back first. The
			' "first record" can be any row of the table.
			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]"

			Using scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scCommand.CommandTimeout = 30

				Using dt As New clsDtPosAdvert
					sdaAdapter.Fill(dt)
					' Nothing is returned when the table is empty, so callers must check before
					' reading the row.
					If dt.Rows.Count > 0 Then _
							drPosAdvert = dt.Rows(0)
				End Using
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return drPosAdvert

	End Function

	''' <overloads>Returns the first record from a database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns the first record from a database table "PosAdvert" based on the criteria given.</summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the record.</param>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
				ByVal ParamArray aspParams() As SqlParameter) As clsDrPosAdvert

		' Same ownership rule as the parameterless overload: the connection belongs to the caller
		' and stays as found.
		Dim drPosAdvert As clsDrPosAdvert = Nothing
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & " FROM [PosAdvert]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
							spParam.ParameterName)
			Next

			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using dt As New clsDtPosAdvert
					sdaAdapter.Fill(dt)
					' With several matches, which row is taken is unspecified, as no ORDER BY is
					' sent. Nothing is returned when none match.
					If dt.Rows.Count > 0 Then _
							drPosAdvert = dt.Rows(0)
				End Using
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return drPosAdvert

	End Function
	''' <overloads>Returns the first record from a database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns the first record from a database table "PosAdvert" based on the criteria given. Any string parameters are compared to the database values using the "LIKE" operator.</summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	''' <param name="aspParams">An array comprising the WHERE clause of the SQL SELECT statement to retrieve the record.</param>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
				ByVal ParamArray aspParams() As SqlParameter) As clsDrPosAdvert

		' Same ownership rule: the caller's connection is never closed or disposed here.
		Dim drPosAdvert As clsDrPosAdvert = Nothing
		Dim strSQL As String
		Dim strParts As New List(Of String)

		Try

			strSQL = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				' Same pattern rule as GetDataSetLike, applied on the caller's connection.
				If TypeOf spParam.Value Is String Then
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
								spParam.ParameterName)
				Else
					strParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
								spParam.ParameterName)
				End If
			Next

			If strParts.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", strParts.ToArray)
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				Using dt As New clsDtPosAdvert
					sdaAdapter.Fill(dt)
					If dt.Rows.Count > 0 Then _
							drPosAdvert = dt.Rows(0)
				End Using
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return drPosAdvert

	End Function

	''' <overloads>Returns the first record from a database table "PosAdvert" based on the criteria given.</overloads>
	''' <summary>Returns the first record from a database table "PosAdvert" based on the criteria given.</summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
				ByVal guidAdvertGuid As Guid) As clsDrPosAdvert

		' Returns Nothing when no row has this AdvertGuid.
		Dim drPosAdvert As clsDrPosAdvert = Nothing
		Dim strSQL As String

		Try

			strSQL = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]" & _
					" WHERE " & _
						"[AdvertGuid] = @AdvertGuid"

			Using scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

				Using dt As New clsDtPosAdvert
					sdaAdapter.Fill(dt)
					If dt.Rows.Count > 0 Then _
							drPosAdvert = dt.Rows(0)
				End Using
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return drPosAdvert

	End Function

	''' <overloads>Returns all records from a database table "PosAdvert".</overloads>
	''' <summary>Returns all records from a database table "PosAdvert".</summary>
	''' <param name="scConnection">A valid connection to the database.</param>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
			As clsDtPosAdvert

		' The caller owns the returned table, while the connection is left as it was found. The
		' result is never Nothing once Fill succeeds.
		Dim dtPosAdvert As clsDtPosAdvert
		Dim strSQL As String

		Try

			strSQL = "SELECT " & "[AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled]" & _
					" FROM [PosAdvert]"

			Using scCommand As New SqlCommand(strSQL, scConnection), _
					sdaAdapter As New SqlDataAdapter(scCommand)

				scCommand.CommandTimeout = 30

				dtPosAdvert = New clsDtPosAdvert
				sdaAdapter.Fill(dtPosAdvert)
			End Using

		Catch pThreadEx As Threading.ThreadAbortException

			Throw
		Catch pEx As Exception

			Throw New ApplicationException( _
						"clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & pEx.Message, pEx)

		End Try

		Return dtPosAdvert

	End Function

End Class
