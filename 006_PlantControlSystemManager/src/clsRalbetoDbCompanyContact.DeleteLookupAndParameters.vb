Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact

#Region " Fill Methods "

	''' -------------------------------------------------------------------
	''' <summary>
	''' Fills the specified table with data based limited by strOrderBy.
	''' NOTE: a where condition is implied in the sql parameters(@param1,@param2,... etc...) and expects the leading '@' symbol.
	''' Only use LIKE on string type columns.
	''' </summary>
	''' <param name="dsDataSet">DataSet containing the CompanyContact table.</param>
	''' <param name="strOrderBy">Specified the Sort Order of the select statment by referencing columns of the CompanyContact table </param>
	''' <param name="aspParams">One of more Sql parameters used as filters.</param>
	''' <remarks>WARNING: Remember to use the LikeParam**** for Param*** if you are using a LIKE operator on a varchar or char field in the where clause </remarks>
	''' -------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Every failure below, including the ApplicationException thrown for a bad parameter name
		' or sort order, is caught at the end and rewrapped. Callers therefore see an
		' ApplicationException with the original as InnerException; only a thread abort escapes
		' unwrapped.
		Try
			' Each parameter name doubles as the column name: "@CompanyID" is trimmed to
			' "CompanyID" and bracketed to "[CompanyID]". A String value gets LIKE and any other
			' value gets "=". A string from a plain Param builder is still used as a LIKE pattern,
			' so any % or _ in it acts as a wildcard.
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Create a collection to hold a list of filters
			Dim lstFilters As New List(Of String)()

			' Create the SQL string
			strSQL = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile]" & _
			" FROM [CompanyContact]"

			' Add filters to the where clause and SqlCommand Parameters
			For Each spParam In aspParams
				' validate the parameter before using it in SQL
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' for character based fields the developer can specify a Like operator by using the LikeParam*** in the parameter.
				If TypeOf spParam.Value Is String Then
					' for character based fields you have to use LIKE to compare field to a parameter
					' if the LikeParam*** function is used then the usere can have wild cards in the parameter.
					lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					' for other types we use '='
					' if a non string value is used in the LikeParam*** then we will still use '=' operator
					lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Add the where clause and filters to the sql if any
			If lstFilters.Count > 0 Then
				' Two filters join as "[CompanyID] = @CompanyID AND [CompanyContactFirstName] LIKE
				' @CompanyContactFirstName". With no parameters the list stays empty, no WHERE is
				' added, and every row comes back in the requested order.
				strSQL &= " WHERE " & Join(lstFilters.ToArray(), " AND ")
			End If

			' Only allow column names, brackets, dots, commas and sort directions in the sort order
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' The pattern admits only column names, each with an optional ASC or DESC.
				' "[CompanyContactLastName] DESC, CompanyContactFirstName" passes, but anything
				' holding a quote, semicolon, dash or parenthesis is rejected before it reaches
				' the SQL text.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' Add the SORT ORDER to the sql 
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Setup SELECT command.
			Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Set the command timeout as specified.
				cmd.CommandTimeout = 15

				' Add the parameters
				cmd.Parameters.AddRange(aspParams)

				' Set up a SqlDataAdapter to execute the SELECT command and fill the result into the passed dateset.
				Using adp As New SqlClient.SqlDataAdapter(cmd)

					' Rows go into the DataSet table named "CompanyContact", which the adapter
					' creates if the DataSet lacks it. Existing rows are kept: new rows are
					' appended, or refreshed by key where the table has a primary key. The
					' parameter instances stay attached to this command's collection, and a
					' SqlParameter can belong to only one collection at a time, so build fresh
					' ones for each call.
					adp.Fill(dsDataSet, "CompanyContact")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown untouched rather than wrapped, so code higher up still
			' sees ThreadAbortException with its original stack.
			Throw
		Catch ex As Exception
			' The message names the table and keeps the underlying error text, and the original
			' exception stays reachable as InnerException.
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Sub

	''' -------------------------------------------------------------------
	''' <summary>
	''' Fills the specified table with data based on the specified filters.
	''' </summary>
	''' <param name="dsDataSet">DataSet containing the CompanyContact table.</param>
	''' <param name="intCompanyContactID">Value for the CompanyContactID parameter.</param>
	''' -------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyContactID As Integer) 
		' The ID is bound as a parameter, so this overload builds no SQL from caller text. An ID
		' with no row adds nothing and raises no error.
		Try
			Dim strSQL As String

			' Create the SQL string
			strSQL = "SELECT [CompanyContactID], [CompanyID], [CompanyContactFirstName], [CompanyContactLastName], [CompanyContactNo], [CompanyFaxNo], [CompanyEmail], [CompanyContactInactive], [CompanyContactSunday], [CompanyContactMonday], [CompanyContactTuesday], [CompanyContactThursday], [CompanyContactFriday], [CompanyContactSaturday], [CompanyContactCompleted], [CompanyContactWednesday], [CompanyContactAnotherCallDateTime], [CompanyContactCallTime], [CompanyContactMobile]" & _
			" FROM [CompanyContact]" & _
			" WHERE [CompanyContactID] = @CompanyContactID"

			' Setup SELECT command.
			Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Set the command timeout as specified.
				cmd.CommandTimeout = 15

				' Add the parameters.
				cmd.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

				' Set up a SqlDataAdapter to execute the SELECT command and fill the result into the passed dateset.
				Using adp As New SqlClient.SqlDataAdapter(cmd)

					' Loads into the same "CompanyContact" table name as FillLikeSort, so both can
					' fill one DataSet.
					adp.Fill(dsDataSet, "CompanyContact")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' Same as in FillLikeSort: the abort keeps its own type instead of becoming an
			' ApplicationException.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Fill: Error retrieving data from table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " Delete Methods "

	''' -------------------------------------------------------------------
	''' <summary>
	''' Deletes a single record from the CompanyContact table.
	''' </summary>
	''' -------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal intCompanyContactID As Integer)
		' Opens and owns its own connection, so this delete runs outside any SqlTransaction the
		' caller holds and takes effect as soon as it executes.
		Try
			Dim strSQL As String

			' Create the SQL string
			strSQL = "DELETE FROM [CompanyContact]" & _
			" WHERE [CompanyContactID] = @CompanyContactID"

			' Connect to the DB
			Using cnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				' Open the connection.
				cnConnection.Open()

				' Setup DELETE command.
				Using cmd As New SqlClient.SqlCommand(strSQL, cnConnection)
					' Set the command timeout as specified.
					cmd.CommandTimeout = 15

					' Add the parameters.
					cmd.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

					' An ID with no row deletes nothing and raises no error; the affected-row
					' count is discarded.
					cmd.ExecuteNonQuery()
				End Using

				' End Using disposes and closes the connection anyway, so an exception before this
				' line still releases it.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Delete: Error deleting data from table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Sub

	''' -------------------------------------------------------------------
	''' <summary>
	''' Deletes a record(s) from the CompanyContact table using a parameterized filter
	''' </summary>
	''' <remarks>NOTE: the where condition is implied in the sql parameters(@param1,@param2...) and expects the leading '@' symbol.</remarks>
	''' -------------------------------------------------------------------
	Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)
		' Opens its own connection like the single-ID overload, so the delete runs outside any
		' SqlTransaction the caller holds.
		Try
			Dim strSQL As String

			' Create the SQL string
			strSQL = "DELETE FROM [CompanyContact]"

			' Connect to the DB
			Using cnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				' open the connection.
				cnConnection.Open()

				' Build the filters from the parameters
				Dim spParam As SqlParameter, strWhere As String
				' With no parameters this list stays empty, no WHERE is added, and the statement
				' deletes every row in CompanyContact.
				Dim filters As New List(Of String)()
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					' Always "=", even for String values, so a value built by a LikeParam function
					' is compared literally, % signs included, rather than used as a pattern.
					' "@CompanyID" with 12 gives "[CompanyID] = @CompanyID".
					filters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)

				Next

				' Add the where clause and filters to the sql if any
				If filters.Count > 0 Then
					' Several parameters narrow the delete together: only rows matching every
					' condition are removed.
					strWhere = " WHERE " & Join(filters.ToArray(), " AND ")
					strSQL += strWhere
				End If

				' Setup DELETE command.
				Using cmd As New SqlClient.SqlCommand(strSQL, cnConnection)
					' Set the command timeout as specified.
					cmd.CommandTimeout = 15

					' Add the parameters.
					cmd.Parameters.AddRange(aspParams)

					' this will execute the delete
					cmd.ExecuteNonQuery()
				End Using

				' close the connection
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Delete: Error deleting data from table ""CompanyContact"": " & ex.Message, ex)
		End Try
	End Sub

	''' -------------------------------------------------------------------
	''' <summary>
	''' Deletes a single record from the CompanyContact table.
	''' </summary>
	''' -------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intCompanyContactID As Integer)
		Try
			Dim strSQL As String

			' Create the SQL string
			strSQL = "DELETE FROM [CompanyContact]" & _
			" WHERE [CompanyContactID] = @CompanyContactID"

			' Setup DELETE command.
			Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)
				' Set the command timeout as specified.
				cmd.CommandTimeout = 15

				' Add the parameters.
				cmd.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

				' The caller owns scConnection: it must already be open, and it stays open
				' afterwards. No transaction is set on the command. SqlClient will not run such a
				' command on a connection that has a pending local transaction, so use the
				' stTransaction overload in that case.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Delete: Error deleting data from table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Sub

	''' -------------------------------------------------------------------
	''' <summary>
	''' Deletes a record(s) from the CompanyContact table using a parameterized filter
	''' </summary>
	''' <remarks>NOTE: the where condition is implied in the sql parameters(@param1,@param2...) and expects the leading '@' symbol.</remarks>
	''' -------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter)
		' Same filter rules as the connection-string overload: "=" for every type, and no
		' parameters means every row is deleted. The caller's connection must be open and stays
		' open.
		Try
			Dim strSQL As String

			' Create the SQL string
			strSQL = "DELETE FROM [CompanyContact]"

			' Build the filters from the parameters
			Dim spParam As SqlParameter, strWhere As String
			Dim filters As New List(Of String)()
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				filters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)

			Next

			' Add the where clause and filters to the sql if any
			If filters.Count > 0 Then
				strWhere = " WHERE " & Join(filters.ToArray(), " AND ")
				strSQL += strWhere
			End If

			' Setup DELETE command.
			Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)
				' Set the command timeout as specified.
				cmd.CommandTimeout = 15

				' Add the parameters.
				cmd.Parameters.AddRange(aspParams)

				' this will execute the delete
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Delete: Error deleting data from table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Sub

	''' -------------------------------------------------------------------
	''' <summary>
	''' Deletes a single record from the CompanyContact table.
	''' </summary>
	''' -------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyContactID As Integer)
		Try
			Dim strSQL As String

			' Create the SQL string
			strSQL = "DELETE FROM [CompanyContact]" & _
			" WHERE [CompanyContactID] = @CompanyContactID"

			' Setup DELETE command.
			Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Set the command timeout as specified.
				cmd.CommandTimeout = 15

				' Add the parameters.
				cmd.Parameters.AddWithValue("@CompanyContactID", intCompanyContactID)

				' The delete joins stTransaction, so it becomes permanent only when the caller
				' commits and is undone on rollback. stTransaction must belong to scConnection.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Delete: Error deleting data from table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Sub

	''' -------------------------------------------------------------------
	''' <summary>
	''' Deletes a record(s) from the CompanyContact table using a parameterized filter
	''' </summary>
	''' <remarks>NOTE: the where condition is implied in the sql parameters(@param1,@param2...) and expects the leading '@' symbol.</remarks>
	''' -------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlParameter)
		' Same filter rules as the other parameter overloads, inside the caller's transaction.
		' With no parameters every row is deleted once that transaction commits.
		Try
			Dim strSQL As String

			' Create the SQL string
			strSQL = "DELETE FROM [CompanyContact]"

			' Build the filters from the parameters
			Dim spParam As SqlParameter, strWhere As String
			Dim filters As New List(Of String)()
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				filters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)

			Next

			' Add the where clause and filters to the sql if any
			If filters.Count > 0 Then
				strWhere = " WHERE " & Join(filters.ToArray(), " AND ")
				strSQL += strWhere
			End If

			' Setup DELETE command.
			Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Set the command timeout as specified.
				cmd.CommandTimeout = 15

				' Add the parameters.
				cmd.Parameters.AddRange(aspParams)

				' this will execute the delete
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.Delete: Error deleting data from table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Sub


#End Region

#Region " Lookup Methods "

	''' -------------------------------------------------------------------
	''' <summary>
	''' Filters data from the provided table according to the provided parameters.
	''' </summary>
	''' <param name="dtTable">Table to filter the data from.</param>
	''' <param name="aspParams">Parameters used to filter the data.</param>
	''' <returns>DataRow of CompanyContact matching the filter.</returns>
	''' -------------------------------------------------------------------
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtCompanyContact, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDrCompanyContact
		' Guards any attempt to inject SQL code into filter.
		Dim lstFilters As New List(Of String)

		' This builds a DataTable.Select expression, not SQL. Values are written into the text and
		' nothing is sent to the server. Column names are the parameter names without the "@",
		' left unbracketed.
		Try
			' The String branch must stay ahead of IsNumeric, which also accepts numeric strings
			' such as "42" and would otherwise write them unquoted. Quotes inside a string are
			' doubled, so O'Brien becomes 'O''Brien'.
			Dim spParam As SqlParameter

			' Validate parameters and construct a SQL filter string.
			For Each spParam In aspParams
				' Parameters must have the same name as the database column.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Make sure that the value of the parameter matches the 
				' type of the database column. This is a simple check,
				' more can be added to make it more robust.
				If TypeOf spParam.Value Is String Then
					' With a string value.
					lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

				ElseIf TypeOf spParam.Value Is Boolean Then
					' With a Bit value
					lstFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

				ElseIf TypeOf spParam.Value Is Date Then
					' With a date value.
					lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, (spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#"), spParam.Value))

				ElseIf IsNumeric(spParam.Value) Then
					' With a numeric value.
					lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, (spParam.ParameterName.Substring(1) & " = {0}"), spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					' With a guid value.
					lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' A value of any other type, DBNull included, ends here. A Nothing value also
					' falls through to this branch and fails on GetType instead. Both surface as
					' the wrapped ApplicationException below.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' With no parameters the joined filter is empty and Select returns every row.
			Dim dr() As clsRalbetoDrCompanyContact = dtTable.Select(String.Join(" AND ", lstFilters.ToArray()))

			If dr Is Nothing OrElse dr.Length = 0 Then
				' No match yields Nothing rather than an exception, so callers must check the
				' result.
				Return Nothing
			Else
				' Only the first match is returned; any further matches are ignored.
				Return dr(0)
			End If

		Catch ex As Threading.ThreadAbortException
			' Kept as ThreadAbortException for the same reason as in FillLikeSort.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.LookupDataRowFromTable: Error filtering data in table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Filters data from the provided table according to the provided parameters.
	''' </summary>
	''' <param name="dtTable">Table to filter the data from.</param>
	''' <param name="aspParams">Parameters used to filter the data.</param>
	''' <returns>Table with the filtered data.</returns>
	''' -------------------------------------------------------------------
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCompanyContact, ParamArray ByVal aspParams() As SqlParameter) As clsRalbetoDtCompanyContact
		' Guards any attemp to inject sql code into filter.
		Dim lstFilters As New List(Of String)

		Dim spParam As SqlParameter

		' Validation and filter text follow the same rules as LookupDataRowFromTable.
		Try
			Dim sdrCompanyContact() As clsRalbetoDrCompanyContact
			Dim drCompanyContact As clsRalbetoDrCompanyContact
			Dim dtCompanyContact As New clsRalbetoDtCompanyContact

			' validate the parameters that have been passed in
			For Each spParam In aspParams
				' Parameters must have the same name as the database column.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Make sure that the value of the parameter matches the 
				' type of the database column. This is a simple check,
				' more can be added to make it more robust.
				If TypeOf spParam.Value Is String Then
					' Single quotes are doubled for the Select expression. This branch must stay
					' ahead of IsNumeric, which also accepts numeric strings such as "42".
					lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")

				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr writes True or False, which the Select expression reads as Boolean
					' literals.
					lstFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))

				ElseIf TypeOf spParam.Value Is Date Then
					' The invariant DateTimeFormat makes the written text independent of the
					' user's regional settings.
					lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, (spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#"), spParam.Value))

				ElseIf IsNumeric(spParam.Value) Then
					' InvariantCulture fixes the decimal separator, so 1234.5 is written as
					' 1234.5. A comma-decimal culture would otherwise give 1234,5.
					lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, (spParam.ParameterName.Substring(1) & " = {0}"), spParam.Value))

				ElseIf TypeOf spParam.Value Is System.Guid Then
					' The Guid is written in its default hyphenated form inside quotes.
					lstFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else

					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' The filter runs only against rows already held in dtTable; nothing is read from the
			' database.
			sdrCompanyContact = dtTable.Select(String.Join(" AND ", lstFilters.ToArray()))

			' Select gives an empty array when nothing matches, so the loop simply adds no rows.
			If Not sdrCompanyContact Is Nothing Then
				For Each drCompanyContact In sdrCompanyContact
					' ImportRow copies each row with its values and RowState into the new table,
					' so edits to the result leave dtTable's rows unchanged.
					dtCompanyContact.ImportRow(drCompanyContact)
				Next
			End If
			' Always a new table, empty when nothing matches, and never Nothing.
			Return dtCompanyContact

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyContact.LookupDataTableFromTable: Error filtering data in table ""CompanyContact"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region " SqlParameter Methods "

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="intCompanyContactID">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactID(ByVal intCompanyContactID As Integer) As SqlParameter
		' SqlDbType is set explicitly, so ADO.NET does not infer the type from the .NET value.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactID", .SqlDbType = SqlDbType.Int, .Value = intCompanyContactID} 
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="intCompanyID">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyID(ByVal intCompanyID As Integer) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyID", .SqlDbType = SqlDbType.Int, .Value = intCompanyID} 
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="strCompanyContactFirstName">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactFirstName(ByVal strCompanyContactFirstName As String) As SqlParameter
		' Nothing is passed through unchanged here; ParamCompanyContactMobile is the one string
		' builder that turns Nothing into DBNull.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactFirstName", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyContactFirstName}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object. Caters for LIKE by using wildcards on either side of the value.
	''' </summary>
	''' <param name="strCompanyContactFirstName">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function LikeParamCompanyContactFirstName(ByVal strCompanyContactFirstName As String) As SqlParameter
		' Wraps the value in % for a contains match and escapes each % as [%] so it is matched
		' literally: "50%" becomes "%50[%]%". _ and [ are escaped the same
		' way. The value must not be Nothing, since Replace is called on it.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactFirstName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyContactFirstName) & "%"}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="strCompanyContactLastName">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactLastName(ByVal strCompanyContactLastName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactLastName", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyContactLastName}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object. Caters for LIKE by using wildcards on either side of the value.
	''' </summary>
	''' <param name="strCompanyContactLastName">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function LikeParamCompanyContactLastName(ByVal strCompanyContactLastName As String) As SqlParameter
		' Same wrapping and escaping as LikeParamCompanyContactFirstName; Nothing throws on
		' Replace.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactLastName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyContactLastName) & "%"}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="strCompanyContactNo">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactNo(ByVal strCompanyContactNo As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactNo", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyContactNo}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object. Caters for LIKE by using wildcards on either side of the value.
	''' </summary>
	''' <param name="strCompanyContactNo">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function LikeParamCompanyContactNo(ByVal strCompanyContactNo As String) As SqlParameter
		' A number such as 555 becomes "%555%" and matches any stored value containing it,
		' wherever it appears.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactNo", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyContactNo) & "%"}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="strCompanyFaxNo">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyFaxNo(ByVal strCompanyFaxNo As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyFaxNo", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyFaxNo}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object. Caters for LIKE by using wildcards on either side of the value.
	''' </summary>
	''' <param name="strCompanyFaxNo">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function LikeParamCompanyFaxNo(ByVal strCompanyFaxNo As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyFaxNo", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyFaxNo) & "%"}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="strCompanyEmail">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyEmail(ByVal strCompanyEmail As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyEmail", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyEmail}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object. Caters for LIKE by using wildcards on either side of the value.
	''' </summary>
	''' <param name="strCompanyEmail">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function LikeParamCompanyEmail(ByVal strCompanyEmail As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyEmail", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyEmail) & "%"}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactInactive">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactInactive(ByVal blnCompanyContactInactive As Boolean) As SqlParameter
		' A Boolean value always takes the "=" branch in FillLikeSort, never LIKE.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactInactive", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactInactive}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactSunday">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactSunday(ByVal blnCompanyContactSunday As Boolean) As SqlParameter
		' Each weekday is its own Bit column, so filtering on one day leaves the other days
		' unconstrained.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactSunday", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactSunday}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactMonday">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactMonday(ByVal blnCompanyContactMonday As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactMonday", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactMonday}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactTuesday">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactTuesday(ByVal blnCompanyContactTuesday As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactTuesday", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactTuesday}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactThursday">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactThursday(ByVal blnCompanyContactThursday As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactThursday", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactThursday}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactFriday">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactFriday(ByVal blnCompanyContactFriday As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactFriday", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactFriday}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactSaturday">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactSaturday(ByVal blnCompanyContactSaturday As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactSaturday", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactSaturday}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactCompleted">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactCompleted(ByVal blnCompanyContactCompleted As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactCompleted", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactCompleted}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="blnCompanyContactWednesday">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactWednesday(ByVal blnCompanyContactWednesday As Boolean) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactWednesday", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyContactWednesday}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="dtCompanyContactAnotherCallDateTime">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactAnotherCallDateTime(ByVal dtCompanyContactAnotherCallDateTime As DateTime?) As SqlParameter
		' A missing value becomes DBNull, so the command sends SQL NULL instead of a parameter
		' with no value.
		Dim spParam As New SqlParameter
		spParam.ParameterName = "@CompanyContactAnotherCallDateTime"
		' SqlDbType.DateTime cannot hold dates before the SQL datetime minimum, so a value such as
		' DateTime.MinValue fails when the command executes.
		spParam.SqlDbType = SqlDbType.DateTime
		If Not dtCompanyContactAnotherCallDateTime.HasValue Then
			' In FillLikeSort this becomes "= @CompanyContactAnotherCallDateTime", and under SQL
			' Server's default ANSI_NULLS setting "=" against NULL matches no row.
			spParam.Value = DBNull.Value
		Else
			' Boxing the nullable stores the underlying Date, which the filter builders then treat
			' as a Date value.
			spParam.Value = dtCompanyContactAnotherCallDateTime
		End If

		Return spParam
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="strCompanyContactCallTime">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactCallTime(ByVal strCompanyContactCallTime As String) As SqlParameter
		' The call time goes as VarChar text, so FillLikeSort matches it with LIKE as characters,
		' not as a time value.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactCallTime", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyContactCallTime}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object. Caters for LIKE by using wildcards on either side of the value.
	''' </summary>
	''' <param name="strCompanyContactCallTime">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function LikeParamCompanyContactCallTime(ByVal strCompanyContactCallTime As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyContactCallTime", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyContactCallTime) & "%"}
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object.
	''' </summary>
	''' <param name="strCompanyContactMobile">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function ParamCompanyContactMobile(ByVal strCompanyContactMobile As String) As SqlParameter
		Dim spParam As New SqlParameter
		spParam.ParameterName = "@CompanyContactMobile"
		spParam.SqlDbType = SqlDbType.VarChar

		' Nothing becomes DBNull, so the value is sent as SQL NULL. DBNull is not a String, so
		' FillLikeSort uses "=" for it instead of LIKE, and the Lookup functions reject it.
		If strCompanyContactMobile Is Nothing Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = strCompanyContactMobile
		End If

		Return spParam
	End Function

	''' -------------------------------------------------------------------
	''' <summary>
	''' Returns a typed SqlParameter object. Caters for LIKE by using wildcards on either side of the value.
	''' </summary>
	''' <param name="strCompanyContactMobile">Parameter value.</param>
	''' -------------------------------------------------------------------
	Friend Shared Function LikeParamCompanyContactMobile(ByVal strCompanyContactMobile As String) As SqlParameter
		' Unlike ParamCompanyContactMobile, Nothing is not mapped to DBNull here; Replace on
		' Nothing throws.
		Return New SqlParameter() With {.ParameterName = "@CompanyContactMobile", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyContactMobile) & "%"}
	End Function

#End Region

#Region " Typed Table/Row Defenitions "

	Partial Friend Class clsRalbetoDtCompanyContact
		Inherits TypedTableBase(Of clsRalbetoDrCompanyContact)

		#Region " Class Member Declarations "

		''' <summary>
		''' The adapter matches result columns to table columns by name, so these columns need the
		''' same names as the ones selected in the Fill methods; their order does not matter.
		''' </summary>
		Private m_dcCompanyContactID As DataColumn
		Private m_dcCompanyID As DataColumn
		Private m_dcCompanyContactFirstName As DataColumn
		Private m_dcCompanyContactLastName As DataColumn
		Private m_dcCompanyContactNo As DataColumn
		Private m_dcCompanyFaxNo As DataColumn
		Private m_dcCompanyEmail As DataColumn
		Private m_dcCompanyContactInactive As DataColumn
		Private m_dcCompanyContactSunday As DataColumn
		Private m_dcCompanyContactMonday As DataColumn
		Private m_dcCompanyContactTuesday As DataColumn
		Private m_dcCompanyContactThursday As DataColumn
		Private m_dcCompanyContactFriday As DataColumn
		Private m_dcCompanyContactSaturday As DataColumn
		Private m_dcCompanyContactCompleted As DataColumn
		Private m_dcCompanyContactWednesday As DataColumn
		Private m_dcCompanyContactAnotherCallDateTime As DataColumn
		Private m_dcCompanyContactCallTime As DataColumn
		Private m_dcCompanyContactMobile As DataColumn

#End Region

		''' <summary>
		''' Creates a new typed table.
		''' </summary>
		Public Sub New()
			MyBase.New()
			' This is the same name the Fill methods pass to the adapter, so filling a DataSet
			' that already holds this table loads into it.
			TableName = "CompanyContact"
			' BeginInit and EndInit bracket the column setup, so the table completes its
			' initialisation in one step at EndInit.
			BeginInit()
			InitClass()
			EndInit()
		End Sub

		''' <summary>
		''' Occurs when a clsRalbetoDrCompanyContact is changing.
		''' </summary>
		Public Event CompanyContactRowChanging As CompanyContactRowChangeEventHandler

		''' <summary>
		''' Occurs when a clsRalbetoDrCompanyContact has changed.
		''' </summary>
		Public Event CompanyContactRowChanged As CompanyContactRowChangeEventHandler

		''' <summary>
		''' Occurs when a clsRalbetoDrCompanyContact is being deleted.
		''' </summary>
		Public Event CompanyContactRowDeleting As CompanyContactRowChangeEventHandler

		''' <summary>
		''' Occurs when a clsRalbetoDrCompanyContact has been deleted.
		''' </summary>
		Public Event CompanyContactRowDeleted As CompanyContactRowChangeEventHandler

	End Class

#End Region

End Class
