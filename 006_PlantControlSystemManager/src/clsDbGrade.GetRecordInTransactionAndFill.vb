Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGrade

	''' <summary>
	''' Returns a typed DataSet containing 0 or more records from table Grade based on
	''' search parameters provided by the caller. The query in the form of
	''' "SELECT ... FROM Grade WHERE [aspParams.ParameterName] = aspParams.ParameterValue" 
	''' is run against the database provided in scConnection by use of the command and data
	''' adapter objects, filling the typed DataSet.
	'''</summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGrade

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
			" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				' The parameter name is used twice: as the placeholder, and with the '@' trimmed
				' as the bracketed column name, so "@fldSexCode" yields "[fldSexCode] =
				' @fldSexCode". A name without the leading '@' is rejected before any SQL is
				' built.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a String value gets LIKE, so the caller puts % or _ in the value to get a
				' pattern match. Every other type, and a Nothing value, gets "=". A DBNull value
				' therefore compares "= NULL", which under the default ANSI_NULLS setting matches
				' no rows.
				If TypeOf (spParam.Value) Is String Then
					' String comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Integer comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters no WHERE clause is added, so every row in Grade is returned.
			If asWhere.Count > 0 Then
				' The conditions are joined with AND, so each extra parameter narrows the result.
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' ORDER BY has to follow the WHERE clause. The sort text is checked here, before the
			' command is created.
			strSELECT &= " ORDER BY " & CheckGradeOrderBy(strOrderBy)

			' Execute query
			Using cmdCommand As New SqlCommand(strSELECT, scConnection, stTransaction)
				' Thirty seconds. A slower query throws a timeout SqlException, which is wrapped
				' below.
				cmdCommand.CommandTimeout = 30
				' The caller's SqlParameter objects are added to this command's collection. A
				' SqlParameter can belong to only one collection at a time, so passing the same
				' instances to a later call can throw.
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' A new DataSet is created on every call. When nothing matches, its Grade
					' table is empty rather than Nothing.
					GetDataSetLikeSort = New clsDsGrade()
					adpAdapter.Fill(GetDataSetLikeSort, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			' Rethrown without wrapping. This Catch must stay above the general one because the
			' first matching Catch wins, and the runtime re-raises a thread abort at the end of
			' any handler anyway.
			Throw

		Catch ex As Exception

			' Any other failure, including a rejected sort expression or parameter name, is
			' wrapped with the original kept as InnerException. Callers therefore see
			' ApplicationException for everything except a thread abort.
			Throw New ApplicationException("clsDbGrade.GetDataSet: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Function
	
	''' <summary>
	''' Returns a typed DataSet containing 0 or 1 records from the Grade table matching
	''' the provided primary key.
	'''</summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldGradeCode As String) As clsDsGrade

		Try

			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade]" & _
				" WHERE [fldGradeCode] = @fldGradeCode"

			' Create command
			Using cmdCommand As New SqlCommand(strSELECT, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				' AddWithValue infers the parameter type from the String. If strfldGradeCode is
				' Nothing, the parameter has no value, execution fails, and the error comes out as
				' the ApplicationException below.
				cmdCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

				' Execute query
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetDataSet = New clsDsGrade()
					adpAdapter.Fill(GetDataSet, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.GetDataSet: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a typed DataSet containing 0 or 1 records from the Grade table matching
	''' the provided primary key.
	'''</summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldGradeCode As String) As clsDsGrade

		Try

			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade]" & _
				" WHERE [fldGradeCode] = @fldGradeCode"

			' Create command
			Using cmdCommand As New SqlCommand(strSELECT, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

				' Execute query
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetRecord = New clsDsGrade()
					adpAdapter.Fill(GetRecord, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.GetRecord: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a typed DataSet containing 0 or more records from table Grade based on
	''' search parameters provided by the caller. The query in the form of
	''' "SELECT ... FROM Grade WHERE [aspParams.ParameterName] = aspParams.ParameterValue" 
	''' is run against the database provided in scConnection by use of the command and data
	''' adapter objects, filling the typed DataSet.
	'''</summary>
	Friend Shared Function GetRecord(scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsGrade

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
			" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Here every value, strings included, is compared with "="; GetRecordLike is the
				' pattern variant.
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSELECT, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetRecord = New clsDsGrade()
					adpAdapter.Fill(GetRecord, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.GetRecord: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Works like the parameter form of GetRecord, except that String values are matched with LIKE.
	''' Returns a new typed DataSet with zero or more rows, filtered on the caller's connection and
	''' transaction.
	''' </summary>
	Friend Shared Function GetRecordLike(scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsGrade

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
			" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					' String comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Integer comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSELECT, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					GetRecordLike = New clsDsGrade()
					adpAdapter.Fill(GetRecordLike, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.GetRecord: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Fills the provided DataSet with a result set from the Grade table
	''' The query used is "SELECT * FROM Grade".
	'''</summary>
	Friend Shared Sub Fill(dsDataSet As DataSet)

		Try

			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade]"

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				' This overload uses its own connection, built from Connection.PcsConnectionString
				' and disposed before returning, so it never takes part in a caller's transaction.
				conConnection.Open()
				' Fill adds rows to the caller's Grade table. Where that table has a primary key,
				' rows with matching keys are refreshed; otherwise repeated calls add the same
				' rows again.
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a result set from the Grade table
	''' The query used is "SELECT * FROM Grade ORDER BY "strOrderBy".
	'''</summary>
	Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)

		Try

			' The sort text is checked while the query string is built, so an invalid one fails
			' the call before any connection is opened.
			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade] ORDER BY " & CheckGradeOrderBy(strOrderBy)

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a result set from the Grade table
	''' The query is in the form of
	''' "SELECT * FROM Grade WHERE [aspParams[0].ParameterName] = aspParams[0].ParameterValue,
	''' [aspParams[n].ParameterName] = aspParams[n].ParameterValue"
	'''</summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
			" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Every value, strings included, is matched with "=" here; FillLike is the pattern
				' variant.
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a result set from the Grade table
	''' The query is in the form of
	''' "SELECT * FROM Grade WHERE [aspParams[0].ParameterName] = aspParams[0].ParameterValue,
	''' [aspParams[n].ParameterName] = aspParams[n].ParameterValue ORDER BY strOrderBy"
	'''</summary>
	Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams() As SqlParameter)

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
			" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			strSELECT &= " ORDER BY " & CheckGradeOrderBy(strOrderBy)

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Works like the parameter form of Fill, except that String values are matched with LIKE. Runs
	''' on a connection of its own.
	''' </summary>
	Friend Overloads Shared Sub FillLike(dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
			" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					' String comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Integer comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Works like FillLike, with the rows sorted by the checked strOrderBy.
	''' </summary>
	Friend Overloads Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams() As SqlParameter)

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
			" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					' String comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Integer comparison
					asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			strSELECT &= " ORDER BY " & CheckGradeOrderBy(strOrderBy)

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddRange(aspParams)

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a single record from the Grade table
	''' The query uses strfldGradeCode as primary key.
	'''</summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, strfldGradeCode As String)

		Try

			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade]" & _
				" WHERE [fldGradeCode] = @fldGradeCode"

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a single record from the Grade table
	''' The query uses strfldGradeCode as primary key.
	'''</summary>
	Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, strfldGradeCode As String)

		Try

			' strOrderBy is checked here as in the other sorting overloads, and a bad one fails
			' the call before the connection is opened.
			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade]" & _
				" WHERE [fldGradeCode] = @fldGradeCode" & _
				" ORDER BY " & CheckGradeOrderBy(strOrderBy)

			' Create and open database connection, create command object
			Using conConnection As New SqlConnection(Connection.PcsConnectionString)
				conConnection.Open()
				Using cmdCommand As New SqlCommand(strSELECT, conConnection)
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

					' Create data adapter and execute the query
					Using adpAdapter As New SqlDataAdapter(cmdCommand)
						' Execute the query and fill the dataset
						adpAdapter.Fill(dsDataSet, "Grade")
					End Using
				End Using

				' Close the database connection
				conConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a result set from the Grade table
	''' The query used is "SELECT * FROM Grade".
	'''</summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)

		Try

			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade]"

			' Create command object based on parameters
			Using cmdCommand As New SqlCommand(strSELECT, scConnection)
				' No transaction is set on this command, so scConnection must not have a pending
				' local transaction; SqlClient refuses to run a command without one on such a
				' connection. A closed connection is opened and closed again by Fill.
				cmdCommand.CommandTimeout = 30
				' Create data adapter and execute the query
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Execute the query and fill the dataset
					adpAdapter.Fill(dsDataSet, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a result set from the Grade table
	''' The query used is "SELECT * FROM Grade ORDER BY "strOrderBy".
	'''</summary>
	Friend Overloads Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection)

		Try

			Dim strSELECT As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade] ORDER BY " & CheckGradeOrderBy(strOrderBy)

			' Create command object based on parameters
			Using cmdCommand As New SqlCommand(strSELECT, scConnection)
				' As in Fill with a connection, no transaction is set on this command, so the same
				' rule about pending transactions applies.
				cmdCommand.CommandTimeout = 30
				' Create data adapter and execute the query
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Execute the query and fill the dataset
					adpAdapter.Fill(dsDataSet, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Fills the provided DataSet with a result set from the Grade table
	''' The query is in the form of
	''' "SELECT * FROM Grade WHERE [aspParams[0].ParameterName] = aspParams[0].ParameterValue,
	''' [aspParams[n].ParameterName] = aspParams[n].ParameterValue"
	'''</summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

		Try

			Dim strSELECT As String
			Dim asWhere As New List(Of String)
			Dim spParam As SqlParameter

			strSELECT = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
				" FROM [Grade]"

			' Add optional search parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSELECT &= " WHERE " & Join(asWhere.ToArray, " AND ")
			End If

			' Create command object based on parameters
			Using cmdCommand As New SqlCommand(strSELECT, scConnection)
				cmdCommand.CommandTimeout = 30
				' Add optional parameters
				cmdCommand.Parameters.AddRange(aspParams)
				' Create data adapter and execute the query
				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' Execute the query and fill the dataset
					adpAdapter.Fill(dsDataSet, "Grade")
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbGrade.Fill: " & _
				"Error retrieving data from table ""Grade"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Accepts only a list of column names, each optionally followed by ASC or DESC,
	''' as a sort expression.
	'''</summary>
	Private Shared Function CheckGradeOrderBy(ByVal strOrderBy As String) As String

		' Null or empty input skips the check and comes back as (SELECT NULL). Anything else must be a
		' comma-separated list of names made of word characters, dots and square brackets, each
		' optionally followed by ASC or DESC in any case. For example "fldSpecieCode,
		' [fldMinWeight] desc" passes, while a semicolon, quote, parenthesis or a space inside a
		' name throws ArgumentException before any SQL is built.
		If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
			Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
			Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
		End If
		' The accepted text is returned as given, with its spaces and case, and is pasted straight
		' into the ORDER BY clause, so any change to the pattern above changes what may reach the
		' query text.
		Return OrderByTerm(strOrderBy)

	End Function

End Class
