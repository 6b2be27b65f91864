' Reads rows from the CompanyContact table through SqlClient and returns them either as one typed
' row (the GetDataRow family) or as a whole typed table (the GetDataTable family). Every method
' selects the same nineteen columns, optionally adds a WHERE clause and an ORDER BY term, then
' opens its own connection, fills a new clsRalbetoDtCompanyContact through a SqlDataAdapter and
' disposes everything before returning. The parameter overloads build their WHERE clause from the
' names of the SqlParameter objects passed in, so each name must be "@" plus a real column name.
' The Like variants switch string-valued parameters from "=" to LIKE. Any failure other than a
' thread abort reaches the caller as an ApplicationException that carries the original exception
' as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

#Region "GetDataRow"

	''' <summary>
	''' Returns the first row of an unfiltered, unsorted SELECT over the whole table, or Nothing
	''' when the table is empty; which row comes first is whatever order the server returns.
	''' </summary>
	Friend Shared Function GetDataRow() As clsRalbetoDrCompanyContact
		' Stays Nothing unless Fill produced at least one row, so callers must test for Nothing
		' rather than expect an exception when nothing matches.
		Dim drReturn As clsRalbetoDrCompanyContact = Nothing

		Try
			Dim strSQL As String

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact]"

			' Get record
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				' The connection is opened before Fill, so Fill uses it as it is and leaves it
				' open instead of opening and closing it itself.
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					' Fifteen seconds, half of the SqlCommand default of 30, so a slow or blocked
					' query fails sooner and surfaces through the Catch below.
					cmdRalbeto.CommandTimeout = 15
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						Using dt As New clsRalbetoDtCompanyContact
							' Fill maps result columns to the typed table's columns by name, so
							' the place of CompanyContactWednesday after CompanyContactCompleted
							' in the SELECT list does not change where its value lands.
							daRalbeto.Fill(dt)
							' Only row 0 is kept and any further rows are dropped; with zero rows
							' drReturn stays Nothing.
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				' If an exception skips this line, End Using still closes and disposes the
				' connection.
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not wrapped in the
			' ApplicationException built by the general Catch below.
			Throw

		Catch ex As Exception
			' Wraps every other failure (connection, timeout, SQL errors, a bad row conversion)
			' with a prefix naming the method and table, and passes ex as InnerException so the
			' original stack and SQL error number stay available.
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		' Reached only when the Try block finished, because both Catch blocks always throw.
		Return drReturn
	End Function

	''' <summary>
	''' Returns the first row whose columns equal every supplied parameter value, combined with AND;
	''' with no parameters the query has no WHERE clause and behaves like the parameterless
	''' overload.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompanyContact
		Dim drReturn As clsRalbetoDrCompanyContact = Nothing

		Try
			Dim strSQL As String
			Dim aList As New List(Of String)

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact]"

			' Build SQL WHERE clause
			For Each sp As SqlClient.SqlParameter In aspParams
				' The column name is taken from the parameter name, so a name without the leading
				' "@" could not serve both as a column and as a placeholder and is rejected before
				' any SQL runs.
				If Not sp.ParameterName.StartsWith("@") Then
					' Thrown inside the Try, so the general Catch below wraps it again and the
					' caller gets the prefixed ApplicationException with this one as
					' InnerException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				Else
					' Trim strips "@" from both ends of the name to form the bracketed column,
					' e.g. "@CompanyID" gives "[CompanyID] = @CompanyID"; with "@CompanyID" and
					' "@CompanyContactInactive" the clauses join into " WHERE [CompanyID] =
					' @CompanyID AND [CompanyContactInactive] = @CompanyContactInactive". A name
					' that matches no column fails at the server.
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next

			' Add the WHERE clause
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				' The SQL text is complete at this point; only the parameter values travel
				' separately, so values are never spliced into the text.
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					' The caller's SqlParameter objects are attached to this command's collection
					' and a SqlParameter can belong to only one collection at a time, so callers
					' should build new parameter objects for each call instead of reusing them.
					cmdRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						Using dt As New clsRalbetoDtCompanyContact
							daRalbeto.Fill(dt)
							' As in the parameterless overload, only the first matching row is
							' returned, and Nothing when none match.
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		' Reached only after a successful Fill, since every Catch rethrows.
		Return drReturn
	End Function

	''' <summary>
	''' Same as the parameter overload of GetDataRow, except that a parameter whose Value is a
	''' String is compared with LIKE, so the caller controls wildcards through the value itself.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCompanyContact
		Dim drReturn As clsRalbetoDrCompanyContact = Nothing

		Try
			Dim strSQL As String
			Dim aList As New List(Of String)

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact]"

			' Build SQL WHERE clause
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				Else
					' The choice depends on the runtime type of Value, not on the parameter's
					' SqlDbType, so a string parameter whose Value is DBNull or a number falls
					' through to "=".
					If TypeOf (sp.Value) Is String Then
						' With "@CompanyContactLastName" set to "Sm%", this adds
						' "[CompanyContactLastName] LIKE @CompanyContactLastName" and matches
						' every last name starting with "Sm"; a value without % or _ behaves like
						' an equality test.
						aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
					Else
						' Non-string values such as Integer or Boolean keep an exact comparison,
						' since LIKE would force a string comparison on them.
						aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
					End If
				End If
			Next

			' Add the WHERE clause
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					' The caller's parameters are attached here after the WHERE text was built
					' from their names, so the placeholders and the collection always match one
					' for one.
					cmdRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						Using dt As New clsRalbetoDtCompanyContact
							daRalbeto.Fill(dt)
							' Only the first row of the match set is kept; with wildcards several
							' rows may match, and which comes first depends on the server's order.
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Looks up a single row by CompanyContactID and returns Nothing when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal intCompanyContactID As Integer) As clsRalbetoDrCompanyContact
		Dim drReturn As clsRalbetoDrCompanyContact = Nothing

		Try
			Dim strSQL As String

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact] " & _
			"WHERE " & _
			 "[CompanyContactID] = @CompanyContactID"

			' Get record
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					' AddWithValue with an Integer infers an Int parameter, so the comparison with
					' the ID column involves no string conversion.
					cmdRalbeto.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						Using dt As New clsRalbetoDtCompanyContact
							daRalbeto.Fill(dt)
							' If the query somehow returns more than one row for this ID, only the
							' first one is returned.
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataRow: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return drReturn
	End Function

#End Region

#Region "GetDataTable"

	''' <summary>
	''' Returns every row of the table, unsorted, in a new typed table.
	''' </summary>
	Friend Shared Function GetDataTable() As clsRalbetoDtCompanyContact
		' Declared without a value; it is always assigned before Return because any failure before
		' Fill leaves through a Catch that throws.
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String

			strSQL = "SELECT " & _
				 "[CompanyContactID], " & _
				 "[CompanyID], " & _
				 "[CompanyContactFirstName], " & _
				 "[CompanyContactLastName], " & _
				"[CompanyContactNo], " & _
				 "[CompanyFaxNo], " & _
				 "[CompanyEmail], " & _
				 "[CompanyContactInactive], " & _
				 "[CompanyContactSunday], " & _
				 "[CompanyContactMonday], " & _
				 "[CompanyContactTuesday], " & _
				 "[CompanyContactThursday], " & _
				 "[CompanyContactFriday], " & _
				 "[CompanyContactSaturday], " & _
				 "[CompanyContactCompleted], " & _
                 "[CompanyContactWednesday], " & _
                 "[CompanyContactAnotherCallDateTime], " & _
                 "[CompanyContactCallTime], " & _
                 "[CompanyContactMobile] " & _
                "FROM [CompanyContact]"

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						' A new table is created for each call, so the caller owns the result and
						' no two calls share a table.
						dtReturn = New clsRalbetoDtCompanyContact
						' An empty table gives a table with zero rows, never Nothing, so callers
						' test Rows.Count rather than Nothing.
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		' Callers get the table undisposed and are responsible for its lifetime.
		Return dtReturn
	End Function

	''' <summary>
	''' strOrderBy is inserted into the SQL text as written, so it must be a valid ORDER BY list
	''' such as "[CompanyContactLastName], [CompanyContactFirstName] DESC". An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtCompanyContact
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String

			' The WHERE-less query is followed directly by ORDER BY and whatever OrderByTerm
			' returns for strOrderBy, so the sort text is the last part of the statement.
			strSQL = "SELECT " & _
				 "[CompanyContactID], " & _
				 "[CompanyID], " & _
				 "[CompanyContactFirstName], " & _
				 "[CompanyContactLastName], " & _
				"[CompanyContactNo], " & _
				 "[CompanyFaxNo], " & _
				 "[CompanyEmail], " & _
				 "[CompanyContactInactive], " & _
				 "[CompanyContactSunday], " & _
				 "[CompanyContactMonday], " & _
				 "[CompanyContactTuesday], " & _
				 "[CompanyContactThursday], " & _
				 "[CompanyContactFriday], " & _
				 "[CompanyContactSaturday], " & _
				 "[CompanyContactCompleted], " & _
                 "[CompanyContactWednesday], " & _
                 "[CompanyContactAnotherCallDateTime], " & _
                 "[CompanyContactCallTime], " & _
                 "[CompanyContactMobile] " & _
                "FROM [CompanyContact] " & _
				 "ORDER BY " & OrderByTerm(strOrderBy)

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						dtReturn = New clsRalbetoDtCompanyContact
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns every row that matches all supplied parameters, using "=" for each and AND between
	''' them; with no parameters it returns the whole table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyContact
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String
			Dim aList As New List(Of String)

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact]"

			' Build SQL WHERE clause
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next

			' Add the WHERE clause
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					' As in GetDataRow, these parameter objects become part of this command's
					' collection and should not be passed to another call.
					cmdRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						dtReturn = New clsRalbetoDtCompanyContact
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Combines the "=" filter of GetDataTable(ParamArray) with a sort; strOrderBy comes first
	''' because a ParamArray must be the last parameter.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyContact
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String
			Dim aList As New List(Of String)

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
            "FROM [CompanyContact]"

			' Build SQL WHERE clause
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next

			' Add the WHERE clause
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

			' Appended only after the optional WHERE clause, because SQL requires ORDER BY to
			' follow WHERE; swapping these two steps would produce invalid SQL whenever parameters
			' are given.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					cmdRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						dtReturn = New clsRalbetoDtCompanyContact
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Table version of GetDataRowLike: string-valued parameters use LIKE, all others use "=", and
	''' every matching row is returned.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyContact
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String
			Dim aList As New List(Of String)

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact]"

			' Build SQL WHERE clause
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				Else
					' As in GetDataRowLike, the runtime type of Value decides; e.g.
					' "@CompanyEmail" with "%@%" becomes "[CompanyEmail] LIKE @CompanyEmail",
					' while "@CompanyID" with 7 becomes "[CompanyID] = @CompanyID".
					If TypeOf (sp.Value) Is String Then
						aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
					Else
						aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
					End If
				End If
			Next

			' Add the WHERE clause
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					cmdRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						dtReturn = New clsRalbetoDtCompanyContact
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Same filtering as GetDataTableLike, with the rows sorted by the term built from strOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCompanyContact
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String
			Dim aList As New List(Of String)

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact]"

			' Build SQL WHERE clause
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				Else
					If TypeOf (sp.Value) Is String Then
						aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
					Else
						aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
					End If
				End If
			Next

			' Add the WHERE clause
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

			' The same ordering rule as in GetDataTableSort holds: WHERE first, then ORDER BY,
			' then nothing else.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					cmdRalbeto.Parameters.AddRange(aspParams)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						dtReturn = New clsRalbetoDtCompanyContact
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Returns the rows whose CompanyContactID equals the given value as a table, which is empty
	''' rather than Nothing when there is no such row.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal intCompanyContactID As Integer) As clsRalbetoDtCompanyContact
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact] " & _
			"WHERE " & _
			 "[CompanyContactID] = @CompanyContactID"

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					' The only parameter here is built inside the method, so unlike the ParamArray
					' overloads there is no caller-owned parameter to watch out for.
					cmdRalbeto.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						dtReturn = New clsRalbetoDtCompanyContact
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Filters by CompanyContactID like the overload above and adds an ORDER BY after the fixed
	''' WHERE clause; the sort only matters when more than one row shares the ID.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intCompanyContactID As Integer) As clsRalbetoDtCompanyContact
		Dim dtReturn As clsRalbetoDtCompanyContact

		Try
			Dim strSQL As String

			' Build SQL
			strSQL = "SELECT " & _
			 "[CompanyContactID], " & _
			 "[CompanyID], " & _
			 "[CompanyContactFirstName], " & _
			 "[CompanyContactLastName], " & _
			"[CompanyContactNo], " & _
			 "[CompanyFaxNo], " & _
			 "[CompanyEmail], " & _
			 "[CompanyContactInactive], " & _
			 "[CompanyContactSunday], " & _
			 "[CompanyContactMonday], " & _
			 "[CompanyContactTuesday], " & _
			 "[CompanyContactThursday], " & _
			 "[CompanyContactFriday], " & _
			 "[CompanyContactSaturday], " & _
			 "[CompanyContactCompleted], " & _
             "[CompanyContactWednesday], " & _
             "[CompanyContactAnotherCallDateTime], " & _
             "[CompanyContactCallTime], " & _
             "[CompanyContactMobile] " & _
			"FROM [CompanyContact] " & _
			"WHERE " & _
			"[CompanyContactID] = @CompanyContactID " & _
			 "ORDER BY " & OrderByTerm(strOrderBy)

			' Get records
			Using cnRalbeto As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				cnRalbeto.Open()
				Using cmdRalbeto As New SqlClient.SqlCommand(strSQL, cnRalbeto)
					cmdRalbeto.CommandTimeout = 15
					' The ORDER BY text is already part of strSQL when the command is created, so
					' only the ID value is sent as a parameter.
					cmdRalbeto.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)
					Using daRalbeto As New SqlClient.SqlDataAdapter(cmdRalbeto)
						dtReturn = New clsRalbetoDtCompanyContact
						daRalbeto.Fill(dtReturn)
					End Using
				End Using
				cnRalbeto.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.GetDataTable: " & _
			 "Error retrieving data from table ""CompanyContact"": " & _
			 ex.Message, ex)

		End Try

		' Like the other table methods, a successful call always returns a table, possibly empty,
		' and never Nothing.
		Return dtReturn
	End Function

#End Region

End Class
