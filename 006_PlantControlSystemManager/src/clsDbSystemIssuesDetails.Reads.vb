' Reads the SystemIssuesDetails table through SqlClient and returns the results as a single typed
' row, a typed table, or a typed dataset holding that table. Every method builds a SELECT of the
' same three columns, opens its own connection from Connection.PcsConnectionString, and lets a
' SqlDataAdapter fill a new clsDt or clsDs object, so calls share no state and can run in any
' order. The ParamArray variants turn each SqlParameter into a WHERE condition, and the conditions
' are joined with AND. The Like variants compare String values with LIKE, and the Sort variants
' append an ORDER BY term taken from OrderByTerm. Any failure except a thread abort is rethrown as
' an ApplicationException that carries the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssuesDetails

	''' <summary>
	''' Returns a typed DataRow from the [SystemIssuesDetails] table.
	''' </summary>
	''' <returns>clsDrSystemIssuesDetails</returns>
	Friend Shared Function GetDataRow() As clsDrSystemIssuesDetails

		' Starts as Nothing and is replaced only when the query returns at least one row, so
		' callers must test the result for Nothing before reading its fields.
		Dim drReturn As clsDrSystemIssuesDetails = Nothing

		Try

			' There is no WHERE or ORDER BY, so the whole table is read to pick one row. The row
			' kept is whichever one the server returns first, and SQL does not promise that order
			' is the same between calls.
			Dim strSql As String = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			' Each call opens a fresh connection. The Using block disposes it even when Fill
			' throws, so the explicit Close further down runs only on the success path.
			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					' The query gets thirty seconds before SqlClient raises a timeout, and the
					' general Catch below turns that timeout into an ApplicationException.
					cmSelect.CommandTimeout = 30
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						' The typed table is filled by column name, and only its first row is
						' kept. The row is taken before this table's Using block ends.
						Using dtSelect As New clsDtSystemIssuesDetails
							daSelect.Fill(dtSelect)

							' assign first row to return value
							If dtSelect.Rows.Count > 0 Then drReturn = dtSelect.Rows(0)

						End Using

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			' A thread abort is rethrown untouched rather than wrapped. This Catch must stay above
			' the general one, because Catch clauses are tested in order and the general one would
			' otherwise take it.
			Throw

		Catch ex As Exception
			' Wrapping adds the method and table names to the message, and the original exception
			' stays available as InnerException for the real cause.
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataRow: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Return a typed row from the [SystemIssuesDetails] table based on
	''' selected fields.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssuesDetails

		' This stays Nothing when no row satisfies every built condition.
		Dim drReturn As clsDrSystemIssuesDetails = Nothing

		Try

			Dim strSql As String
			Dim spParameter As SqlParameter
			' Collects one condition text per parameter. They are joined afterwards, so no
			' condition needs its own leading AND.
			Dim strWhereList As New List(Of String)

			strSql = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			' Build the WHERE clause from the parameter list
			For Each spParameter In aspParams
				' The parameter name serves as both the column name and the SQL placeholder, so a
				' leading '@' is required. A name such as "fldSystemIssuesID" without it is
				' rejected before any connection is opened.
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' Trimming '@' gives the column name, so the name must match a column exactly. For
				' example, "@fldSystemIssuesID" with value 7 adds "[fldSystemIssuesID] =
				' @fldSystemIssuesID", and the 7 travels as a parameter rather than in the SQL
				' text.
				strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			' With no parameters the WHERE is left off, and the query reads the whole table like
			' the parameterless overload. Two parameters give "WHERE [fldSystemIssuesID] =
			' @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate",
			' so a row must satisfy every condition.
			If strWhereList.Count > 0 Then strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					' The caller's own parameter objects are attached here, which binds each
					' placeholder in the built WHERE text to its value.
					cmSelect.Parameters.AddRange(aspParams)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						Using dtSelect As New clsDtSystemIssuesDetails
							daSelect.Fill(dtSelect)

							' assign first row to return value
							If dtSelect.Rows.Count > 0 Then drReturn = dtSelect.Rows(0)

						End Using

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataRow: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Returns a typed row from the [SystemIssuesDetails] table based on
	''' selected fields.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssuesDetails

		Dim drReturn As clsDrSystemIssuesDetails = Nothing

		Try

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim strWhereList As New List(Of String)

			strSql = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			' Build the WHERE clause from the parameter list
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
				"Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' Only the runtime type of Value chooses the operator. A String such as "%valve%"
				' for "@fldSystemIssuesDetailsComments" becomes "[fldSystemIssuesDetailsComments]
				' LIKE @fldSystemIssuesDetailsComments" and matches comments containing valve, so
				' any wildcards must be inside the value itself.
				If TypeOf (spParameter.Value) Is String Then ' if parameter is a string, use LIKE
					strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					' Numbers, dates and DBNull are not String, so they fall back to the same
					' equality test GetDataRow uses.
					strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If strWhereList.Count > 0 Then strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddRange(aspParams)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						Using dtSelect As New clsDtSystemIssuesDetails
							daSelect.Fill(dtSelect)

							' assign first row to return value
							If dtSelect.Rows.Count > 0 Then drReturn = dtSelect.Rows(0)

						End Using

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataRow: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Looks up by both columns at once. Unlike the ParamArray overloads, the column names and
	''' placeholders are fixed, so no name checking is done.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDrSystemIssuesDetails

		Dim drReturn As clsDrSystemIssuesDetails = Nothing

		Try

			' The date comparison is exact, so a stored value that has a time of day matches only
			' when the passed Date carries that same time.
			Dim strSql As String =
				"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] " &
				"FROM [SystemIssuesDetails] " &
				"WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET value, so the Long is sent as
					' bigint and the Date as datetime.
					cmSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
					cmSelect.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						Using dtSelect As New clsDtSystemIssuesDetails
							daSelect.Fill(dtSelect)

							' assign first row to return value
							If dtSelect.Rows.Count > 0 Then drReturn = dtSelect.Rows(0)

						End Using

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(
			"clsDbSystemIssuesDetails.GetDataRow: Error retrieving " &
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Returns a typed table from the [SystemIssuesDetails] table.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtSystemIssuesDetails

		' Assigned inside the Try and returned after it. On any failure the method throws instead,
		' so a returned table is never Nothing.
		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			Dim strSql As String = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						' Created here and not disposed, because ownership passes to the caller. A
						' query with no rows still returns this table, just with no rows in it.
						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Return a typed table from the [SystemIssuesDetails] table sorted by
	''' the given ORDER BY clause.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSystemIssuesDetails

		' strOrderBy is placed after ORDER BY exactly as written, so it must be a valid sort list
		' of this table's columns, such as "[fldSystemIssuesDetailsDate] DESC". An empty string
		' leaves the rows unsorted.
		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			' The ORDER BY text comes from OrderByTerm and is built inside the Try, so anything it
			' throws is wrapped like a query error. There is no WHERE, so every row of the table
			' is returned in that order.
			Dim strSql As String = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails] " & _
				"ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Return a typed table from the [SystemIssuesDetails] table based on
	''' selected fields.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim strWhereList As New List(Of String)

			strSql = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			' Build the WHERE clause from the parameter list
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
				"Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' These are the same equality conditions as the single-row overload, but every
				' matching row is kept rather than only the first. Zero parameters return the
				' whole table.
				strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If strWhereList.Count > 0 Then strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddRange(aspParams)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Return a typed table from the [SystemIssuesDetails] table based on
	''' selected fields.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim strWhereList As New List(Of String)

			strSql = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			' Build the WHERE clause from the parameter list
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
				"Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			' The WHERE must be complete before ORDER BY is appended, since SQL requires the sort
			' clause to follow the filter.
			If strWhereList.Count > 0 Then strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")

			' Appended even when no parameters were given, which yields a sorted read of the whole
			' table.
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddRange(aspParams)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Return a typed table from the [SystemIssuesDetails] table based on
	''' selected fields.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim strWhereList As New List(Of String)

			strSql = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			' Build the WHERE clause from the parameter list
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
				"Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' As in GetDataRowLike, a String value is matched with LIKE and anything else with
				' =. To find comments starting with "Pump", pass "Pump%". Here every matching row
				' is returned.
				If TypeOf (spParameter.Value) Is String Then ' if parameter is a string, use LIKE
					strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If strWhereList.Count > 0 Then strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddRange(aspParams)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Return a typed table from the [SystemIssuesDetails] table based on
	''' selected fields.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesDetails

		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim strWhereList As New List(Of String)

			strSql = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			' Build the WHERE clause from the parameter list
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
				"Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' The two kinds of test can be mixed. An ID of 12 and the pattern "%leak%" give
				' "[fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsComments]
				' LIKE @fldSystemIssuesDetailsComments".
				If TypeOf (spParameter.Value) Is String Then ' if parameter is a string, use LIKE
					strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					strWhereList.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If strWhereList.Count > 0 Then strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")

			' Sorting is applied after both the LIKE and the equality filters, so the row order
			' comes only from the OrderByTerm result.
			strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddRange(aspParams)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns every row that has both this ID and this exact date, as a table rather than a single
	''' row. When nothing matches, the table is empty rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDtSystemIssuesDetails

		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			Dim strSql As String =
				"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] " &
				"FROM [SystemIssuesDetails] " &
				"WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
					cmSelect.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " &
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Uses the same fixed two-column filter as the overload above, with the OrderByTerm result
	''' placed after it. Since every returned row shares one ID and date, the sort orders rows only
	''' within that match.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDetailsDate As Date) As clsDtSystemIssuesDetails

		Dim dtReturn As clsDtSystemIssuesDetails

		Try

			Dim strSql As String =
				"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] " &
				"FROM [SystemIssuesDetails] " &
				"WHERE [fldSystemIssuesID] = @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate " &
				"ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
					cmSelect.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dtReturn = New clsDtSystemIssuesDetails
						daSelect.Fill(dtReturn)

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(
			"clsDbSystemIssuesDetails.GetDataTable: Error retrieving " &
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns a structured dataset with one table from the [SystemIssuesDetails] table.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsSystemIssuesDetails

		' Unlike the table methods, this returns a dataset, and the adapter fills the named table
		' inside it.
		Dim dsReturn As clsDsSystemIssuesDetails

		Try

			Dim strSql As String = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dsReturn = New clsDsSystemIssuesDetails
						' Passing the name "SystemIssuesDetails" makes Fill put the rows in the
						' dataset table of that name, creating it if the dataset does not already
						' define it. Callers then read the rows through
						' Tables("SystemIssuesDetails").
						daSelect.Fill(dsReturn, "SystemIssuesDetails")

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataSet: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dsReturn

	End Function

	''' <summary>
	''' Returns a structured dataset with one table from the [SystemIssuesDetails] table.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSystemIssuesDetails

		Dim dsReturn As clsDsSystemIssuesDetails

		Try

			' This is the same whole-table read as GetDataSet, ordered by the OrderByTerm result
			' before the rows land in the named dataset table.
			Dim strSql As String = _
			"SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails] " &
			"ORDER BY " & OrderByTerm(strOrderBy)

			Using cnSelect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlClient.SqlCommand(strSql, cnSelect)
					cmSelect.CommandTimeout = 30
					Using daSelect As New SqlClient.SqlDataAdapter(cmSelect)

						dsReturn = New clsDsSystemIssuesDetails
						daSelect.Fill(dsReturn, "SystemIssuesDetails")

					End Using
				End Using
				cnSelect.Close()
			End Using

		Catch excThread As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
			"clsDbSystemIssuesDetails.GetDataSet: Error retrieving " & _
			"data from table ""SystemIssuesDetails"": " & ex.Message, ex)

		End Try

		Return dsReturn

	End Function

End Class
