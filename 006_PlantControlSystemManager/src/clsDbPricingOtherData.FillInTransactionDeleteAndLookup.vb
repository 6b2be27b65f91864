' Reads, deletes and filters rows of the PricingOtherData table, and builds the typed SqlParameter
' objects those calls take. The Fill methods run a SELECT and load the rows into the DataSet table
' named "PricingOtherData". The Delete overloads run a DELETE on a connection they open
' themselves, on the caller's connection, or on the caller's connection and transaction. Each
' ParamArray overload turns a parameter's name, minus its leading @, into the column it filters,
' so parameters from the Param functions plug straight in. The Lookup functions filter a typed
' table already in memory with DataTable.Select instead of querying the server, and every failure
' except a thread abort is rethrown as an ApplicationException that keeps the original as its
' inner exception.
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricingOtherData

	#Region "FillLike() Method Overloads"
	''' <summary>
	''' Runs on the caller's connection and transaction as given; a non-Nothing transaction must
	''' belong to that connection or SqlCommand rejects it.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			'build sql statement
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			' Each parameter adds one clause. For example, @fldPricingOtherCode = "%A%" and
			' @fldPricingOtherMinFat = 3 give WHERE [fldPricingOtherCode] LIKE
			' @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat.
			Dim aslCriteria As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				' The name check runs before any SQL is sent. The name, stripped of @, becomes the
				' bracketed column, so it must spell an existing column exactly or the server
				' rejects the query.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values are compared with LIKE, so any wildcards must already be in the
				' value, as LikeParamfldPricingOtherCode adds them. Values of every other type use
				' an exact =.
				If TypeOf spParam.Value Is String Then
					aslCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
				Else
					aslCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
				End If
			Next
			' With no parameters the SELECT has no WHERE clause and loads every row of the table.
			If aslCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
			End If
			Using scmdCmd As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCmd.CommandTimeout = 30
				' The same parameter objects are attached to the command, and their names match
				' the placeholders written into the WHERE text above.
				scmdCmd.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmdCmd)
					' Rows are added to any rows already in that DataSet table, and the table is
					' created if the DataSet lacks it.
					sdaAdapter.Fill(dsDataSet, "PricingOtherData")
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so that it is not wrapped like other errors.
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Same criteria rules as FillLike. strOrderBy is appended as given after ORDER BY, so it must
	''' be a valid SQL sort list such as "[fldPricingOtherCode], [fldPricingOtherMinFat]". An empty
	''' string leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		' Builds the same WHERE clause as FillLike, with LIKE for string values and = for all
		' others.
		Try
			'build sql statement
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			Dim aslCriteria As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aslCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " LIKE " & spParam.ParameterName)
				Else
					aslCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
				End If
			Next
			If aslCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
			End If
			' ORDER BY is always appended, and it goes after the WHERE clause, as SQL requires.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scmdCmd As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCmd.CommandTimeout = 30
				scmdCmd.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmdCmd)
					sdaAdapter.Fill(dsDataSet, "PricingOtherData")
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub
	#End Region

	#Region "Fill() Method Overloads"
	''' <summary>
	''' Loads only the rows whose five key columns all equal the given values. The penalty column is
	''' returned but plays no part in the match.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal)
		Try
			'build sql statement
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], " & _
				"[fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

			Using scmdCmd As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCmd.CommandTimeout = 30
				' AddWithValue infers each SQL type from the .NET value: String becomes nvarchar,
				' Integer becomes int and Decimal becomes decimal. The Param functions below set
				' VarChar and Money explicitly instead.
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
				Using sdaAdapter As New SqlDataAdapter(scmdCmd)
					sdaAdapter.Fill(dsDataSet, "PricingOtherData")
				End Using
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Fill: Error retrieving data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub
	#End Region

	#Region "Delete() Method Overloads"
	''' <summary>
	''' Opens and closes its own connection and uses no transaction, so the delete commits on its
	''' own as soon as it runs.
	''' </summary>
	Friend Shared Sub Delete(ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal)
		Try
			'build sql statement
			Dim strSQL As String = _
				"DELETE FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat" & _
				" AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

			' The Using disposes the connection even when the command throws, so the explicit
			' Close is reached only on success.
			Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
				'open connection
				scnConnection.Open()

				Using scmdCmd As New SqlCommand(strSQL, scnConnection)
					scmdCmd.CommandTimeout = 30
					scmdCmd.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
					scmdCmd.ExecuteNonQuery()
				End Using

				scnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Delete: Error deleting data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Every criterion uses =, even for strings, so a value built with LikeParamfldPricingOtherCode
	''' is matched literally, % signs included. With no parameters there is no WHERE clause and
	''' every row in the table is deleted.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
		Try
			'build sql statement
			Dim strSQL As String = "DELETE FROM [PricingOtherData]"

			Dim aslCriteria As New List(Of String)
			Dim spParam As SqlParameter
			Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
				'open connection
				scnConnection.Open()

				' The names are checked after the connection opens. A bad name throws inside the
				' Using, which still closes the connection.
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					aslCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
				Next
				If aslCriteria.Count > 0 Then
					strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
				End If
				Using scmdCmd As New SqlCommand(strSQL, scnConnection)
					scmdCmd.CommandTimeout = 30
					scmdCmd.Parameters.AddRange(aspParams)
					scmdCmd.ExecuteNonQuery()
				End Using

				scnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Delete: Error deleting data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub
	#End Region

	#Region "Delete() Method Overloads - With Connection strPcsConnectionString"
	''' <summary>
	''' Needs the caller's connection to be open already, because ExecuteNonQuery does not open it.
	''' The connection is left open afterwards.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal)
		Try
			'build sql statement
			Dim strSQL As String = _
				"DELETE FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat" & _
				" AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

			Using scmdCmd As New SqlCommand(strSQL, scConnection)
				scmdCmd.CommandTimeout = 30
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
				scmdCmd.ExecuteNonQuery()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Delete: Error deleting data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Same criteria rules as the parameter-only Delete: exact = matches only, and an empty
	''' parameter list deletes all rows. The connection must already be open.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Try
			'build sql statement
			Dim strSQL As String = "DELETE FROM [PricingOtherData]"

			Dim aslCriteria As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aslCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
			Next
			If aslCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
			End If
			Using scmdCmd As New SqlCommand(strSQL, scConnection)
				scmdCmd.CommandTimeout = 30
				scmdCmd.Parameters.AddRange(aspParams)
				scmdCmd.ExecuteNonQuery()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Delete: Error deleting data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub
	#End Region

	#Region "Delete() Method Overloads - With Connection and Transaction"
	''' <summary>
	''' Runs inside the caller's transaction, which is neither committed nor rolled back here; the
	''' caller decides whether the delete stands.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Integer, ByVal intfldPricingOtherMaxFat As Integer, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal)
		Try
			'build sql statement
			Dim strSQL As String = _
				"DELETE FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat" & _
				" AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

			Using scmdCmd As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCmd.CommandTimeout = 30
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
				scmdCmd.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
				scmdCmd.ExecuteNonQuery()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Delete: Error deleting data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Same criteria rules as the other ParamArray Delete overloads, run inside the caller's
	''' transaction. Zero parameters delete every row in that transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			'build sql statement
			Dim strSQL As String = "DELETE FROM [PricingOtherData]"

			Dim aslCriteria As New List(Of String)
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aslCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "]" & " = " & spParam.ParameterName)
			Next
			If aslCriteria.Count > 0 Then
				strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
			End If
			Using scmdCmd As New SqlCommand(strSQL, scConnection, stTransaction)
				scmdCmd.CommandTimeout = 30
				scmdCmd.Parameters.AddRange(aspParams)
				scmdCmd.ExecuteNonQuery()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.Delete: Error deleting data from table ""PricingOtherData""" & ": " & exError.Message, exError)
		End Try
	End Sub
	#End Region

	#Region "LookupDataRowFromTable() Method Overloads"
	''' <summary>
	''' Builds a DataTable.Select filter expression rather than SQL, so each value is written into
	''' the text as a literal instead of being bound. Only the first matching row is returned, and
	''' Nothing comes back when no row matches.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPricingOtherData, ByVal ParamArray aspParams As SqlParameter()) As clsDrPricingOtherData

		Dim aslCriteria As New List(Of String)
		Dim spParam As SqlParameter
		Dim adrResults As clsDrPricingOtherData()

		Try
			'build filter expression
			For Each spParam In aspParams
				' Substring(1) drops only the first character, the @, to get the column name used
				' in the filter.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Strings are tested before IsNumeric, so the code "123" stays a quoted string
				' literal. Each single quote is doubled: O'Neil becomes fldPricingOtherCode =
				' 'O''Neil'.
				If TypeOf spParam.Value Is String Then
					aslCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & (CType(spParam.Value, String).Replace("'", "''")) & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' Concatenation renders the Boolean as True or False, which the filter syntax
					' accepts as literals.
					aslCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates are written between # signs in invariant month/day/year form with
					' seven fractional digits, so the local culture cannot reorder day and month.
					aslCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format keeps the decimal point: 2.5 is written as 2.5,
					' not as 2,5 under a comma-decimal culture.
					aslCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aslCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					' Any other value type has no literal form here and stops the lookup before
					' Select runs.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'retrieve the matching rows
			adrResults = CType(dtTable.Select(String.Join(" AND ", aslCriteria.ToArray)), clsDrPricingOtherData())

			' With no parameters the joined filter is empty, so Select returns every row and this
			' returns the first of them.
			If adrResults Is Nothing OrElse adrResults.Length = 0 Then
				LookupDataRowFromTable = Nothing
			Else
				LookupDataRowFromTable = adrResults(0)
			End If
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.LookupDataRowFromTable: Error filtering data in table ""PricingOtherData"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Applies the same filter rules as LookupDataRowFromTable, but returns every match as a new
	''' table. ImportRow copies each row, so later edits to the result do not reach dtTable.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPricingOtherData, ByVal ParamArray aspParams As SqlParameter()) As clsDtPricingOtherData

		Dim aslCriteria As New List(Of String)
		Dim spParam As SqlParameter
		Dim adrResults As clsDrPricingOtherData()
		Dim drResult As clsDrPricingOtherData
		Dim dtResults As clsDtPricingOtherData

		Try
			' The result table is created before filtering, so when nothing matches the caller
			' gets an empty table rather than Nothing.
			dtResults = New clsDtPricingOtherData

			'build filter expression
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aslCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & (CType(spParam.Value, String).Replace("'", "''")) & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aslCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					aslCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aslCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aslCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'retrieve the matching rows
			adrResults = CType(dtTable.Select(String.Join(" AND ", aslCriteria.ToArray)), clsDrPricingOtherData())

			' Imported rows keep their values and row state from the source table.
			If Not adrResults Is Nothing Then
				For Each drResult In adrResults
					dtResults.ImportRow(drResult)
				Next
			End If
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOtherData.LookupDataTableFromTable: Error filtering data in table ""PricingOtherData"": " & exError.Message, exError)
		End Try

		Return dtResults
	End Function

	#End Region

	#Region "Param() Methods"

	''' <summary>
	''' Each Param function names its parameter after the column with a leading @, which is the form
	''' the ParamArray Fill, Delete and Lookup methods need to build their criteria.
	''' </summary>
	Friend Shared Function ParamfldPricingOtherCode(ByVal strfldPricingOtherCode As String) As SqlParameter
		Dim spParameter As New SqlParameter
		spParameter.ParameterName = "@fldPricingOtherCode"
		' VarChar is set explicitly here, whereas the fixed-key Fill and Delete overloads let
		' AddWithValue infer nvarchar.
		spParameter.SqlDbType = SqlDbType.VarChar
		spParameter.Value = strfldPricingOtherCode
		Return spParameter
	End Function

	''' <summary>
	''' Wraps the value in % for a contains-match and escapes any %, _ or [ as [%], [_] or
	''' [[]. For example, "A%B" becomes "%A[%]B%". A Nothing code throws at Replace.
	''' </summary>
	Friend Shared Function LikeParamfldPricingOtherCode(ByVal strfldPricingOtherCode As String) As SqlParameter
		Dim spParameter As New SqlParameter
		spParameter.ParameterName = "@fldPricingOtherCode"
		spParameter.SqlDbType = SqlDbType.VarChar
		spParameter.Value = "%" & EscapeLikeWildcards(strfldPricingOtherCode) & "%"
		Return spParameter
	End Function

	''' <summary>
	''' Integer fat bounds are sent as SQL int.
	''' </summary>
	Friend Shared Function ParamfldPricingOtherMinFat(ByVal intfldPricingOtherMinFat As Integer) As SqlParameter
		Dim spParameter As New SqlParameter
		spParameter.ParameterName = "@fldPricingOtherMinFat"
		spParameter.SqlDbType = SqlDbType.Int
		spParameter.Value = intfldPricingOtherMinFat
		Return spParameter
	End Function

	Friend Shared Function ParamfldPricingOtherMaxFat(ByVal intfldPricingOtherMaxFat As Integer) As SqlParameter
		Dim spParameter As New SqlParameter
		spParameter.ParameterName = "@fldPricingOtherMaxFat"
		spParameter.SqlDbType = SqlDbType.Int
		spParameter.Value = intfldPricingOtherMaxFat
		Return spParameter
	End Function

	''' <summary>
	''' Weights and the penalty are sent as SQL Money even though the .NET type is Decimal.
	''' </summary>
	Friend Shared Function ParamfldPricingOtherMinWeight(ByVal decfldPricingOtherMinWeight As Decimal) As SqlParameter
		Dim spParameter As New SqlParameter
		spParameter.ParameterName = "@fldPricingOtherMinWeight"
		spParameter.SqlDbType = SqlDbType.Money
		spParameter.Value = decfldPricingOtherMinWeight
		Return spParameter
	End Function

	Friend Shared Function ParamfldPricingOtherMaxWeight(ByVal decfldPricingOtherMaxWeight As Decimal) As SqlParameter
		Dim spParameter As New SqlParameter
		spParameter.ParameterName = "@fldPricingOtherMaxWeight"
		spParameter.SqlDbType = SqlDbType.Money
		spParameter.Value = decfldPricingOtherMaxWeight
		Return spParameter
	End Function

	Friend Shared Function ParamfldPricingOtherPenalty(ByVal decfldPricingOtherPenalty As Decimal) As SqlParameter
		Dim spParameter As New SqlParameter
		spParameter.ParameterName = "@fldPricingOtherPenalty"
		spParameter.SqlDbType = SqlDbType.Money
		spParameter.Value = decfldPricingOtherPenalty
		Return spParameter
	End Function

	#End Region

End Class
