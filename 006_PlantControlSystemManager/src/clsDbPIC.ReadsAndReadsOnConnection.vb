Option Strict On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Partial Friend NotInheritable Class clsDbPIC


#Region " Where function GetRecord - fldPICCode "
	''' <summary>
	''' Selects records from the PIC table as a dataset.
	''' </summary>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC
		' This is assigned only inside the Try. Any failure throws, so Nothing is never returned.
		Dim dsData As clsDsPIC

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetRecord(New SqlParameter("@fldPICCode", 123))
			'   GetRecord(New SqlParameter("@fldPICName", "joh%"))
			'   GetRecord(New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.
			'Assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				' The name serves both as the column and as the placeholder, so without the '@'
				' there would be no placeholder for the value. The check runs before any SQL is
				' sent.
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				' The parameter name without its '@' is used as the column name, so "@fldPICCode"
				' gives "[fldPICCode] = @fldPICCode". The name must match a PIC column or the
				' query fails when it runs. Values are compared with "=", so a "%" in a string is
				' matched literally here; only the Like methods treat it as a pattern.
				lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
			Next

			' With no parameters no WHERE is added and every row is returned. Conditions are
			' joined with AND, so each added parameter narrows the result.
			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' This is the only method that opens its own connection, from
			' Connection.PcsConnectionString. The Using closes it even when Fill throws. All other
			' methods use the caller's already opened connection and leave it open.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				'Open the connection
				scConnection.Open()

				' The caller's SqlParameter objects are attached to this command as they are. A
				' SqlParameter already added to another command cannot be added again, so callers
				' must pass new instances on each call.
				Using cmdToExecute = New SqlCommand(strSQL, scConnection)
					' The timeout is in seconds. A query that runs longer is cancelled and
					' surfaces as the wrapped ApplicationException.
					cmdToExecute.CommandTimeout = 30

					'Apply the parameters.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daToExecute = New SqlDataAdapter(cmdToExecute)
						'Fill the dataset.
						dsData = New clsDsPIC()
						' Passing "PIC" makes Fill load the dataset's table of that name. A
						' different name would make Fill add a separate table instead.
						daToExecute.Fill(dsData, "PIC")
					End Using
				End Using

				'Close the connection
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unwrapped, so it is not reported as a data error. Every
			' other exception is wrapped below, with the original kept as InnerException.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function

	''' <summary>
	''' Selects records from the PIC table as a dataset.
	''' </summary>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC
		' This follows the same rules as GetRecord except for the LIKE choice below, and it also
		' opens its own connection.
		Dim dsData As clsDsPIC

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetRecord(New SqlParameter("@fldPICCode", 123))
			'   GetRecord(New SqlParameter("@fldPICName", "joh%"))
			'   GetRecord(New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.  String values use the LIKE
			' operator instead of the equals operator.
			'Also, assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				' Only String values get LIKE, so "%" and "_" act as wildcards for text. Numbers,
				' dates, DBNull and a Value of Nothing use "=". With the default ANSI_NULLS
				' setting, "=" against DBNull matches no rows.
				If TypeOf oSqlParameter.Value Is String Then
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & oSqlParameter.ParameterName)
				Else
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' The connection is owned and closed here, as in GetRecord.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				'Open the connection
				scConnection.Open()

				Using cmdToExecute = New SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30

					'Apply the parameters.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daToExecute = New SqlDataAdapter(cmdToExecute)
						'Fill the dataset.
						dsData = New clsDsPIC()
						daToExecute.Fill(dsData, "PIC")
					End Using
				End Using

				'Close the connection
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetRecord: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dsData
	End Function

#End Region

#Region " Get one row for a given Primary Key Function "
	''' <summary>
	''' Selects a single Row from a PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPIC
		' The whole table is read but only the first row is returned, or Nothing when the table is
		' empty. Without ORDER BY, the server decides which row comes first.
		Dim drToReturn As clsDrPIC = Nothing

		Try
			Dim strSQL As String

			'Generic select for all abbriviated fields.
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					Using dtOutput = New clsDtPIC()
						daToExecute.Fill(dtOutput)
						If dtOutput.Rows.Count > 0 Then
							' The row is taken out before the table is disposed. The cast works
							' only if clsDtPIC creates clsDrPIC rows.
							drToReturn = CType(dtOutput.Rows(0), clsDrPIC)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return drToReturn
	End Function

	''' <summary>
	''' Selects a single Row from a PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPIC
		' Returns Nothing when no row matches, never an empty row.
		Dim drToReturn As clsDrPIC = Nothing

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetDataRow(SC, New SqlParameter("@fldPICCode", 123))
			'   GetDataRow(SC, New SqlParameter("@fldPICName", "joh%"))
			'   GetDataRow(SC, New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.
			'Assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				' Same column rule as GetRecord: the name without '@' must be a PIC column, and
				' "%" is literal here.
				lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				'Apply the parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					Using dtOutput = New clsDtPIC()
						daToExecute.Fill(dtOutput)
						If dtOutput.Rows.Count > 0 Then
							' When several rows match, only the first in server order is returned.
							drToReturn = CType(dtOutput.Rows(0), clsDrPIC)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return drToReturn
	End Function

	''' <summary>
	''' Selects a single Row from a PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPIC
		Dim drToReturn As clsDrPIC = Nothing

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetDataRow(SC, New SqlParameter("@fldPICCode", 123))
			'   GetDataRow(SC, New SqlParameter("@fldPICName", "joh%"))
			'   GetDataRow(SC, New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.  String values use the LIKE
			' operator instead of the equals operator.
			'Also, assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				' A LIKE pattern can match many rows, and only the first one is kept.
				If TypeOf oSqlParameter.Value Is String Then
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & oSqlParameter.ParameterName)
				Else
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				'Apply the parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					Using dtOutput = New clsDtPIC()
						daToExecute.Fill(dtOutput)
						If dtOutput.Rows.Count > 0 Then
							drToReturn = CType(dtOutput.Rows(0), clsDrPIC)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return drToReturn
	End Function

	''' <summary>
	''' Selects a single Row from a PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="strfldPICCode">Primary Key Value: fldPICCode</param>
	Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal strfldPICCode As String) As clsDrPIC
		' Returns Nothing when the code is not found.
		Dim drToReturn As clsDrPIC = Nothing

		Try
			Dim strSQL As String

			'Generic select for the Primary Key.
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE [fldPICCode] = @fldPICCode"

			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue types the String as nvarchar. A Nothing code leaves the parameter
				' without a value, so the command fails and is wrapped below; it does not match
				' NULL.
				cmdToExecute.Parameters.AddWithValue("@fldPICCode", strfldPICCode)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					Using dtOutput = New clsDtPIC()
						daToExecute.Fill(dtOutput)
						If dtOutput.Rows.Count > 0 Then
							drToReturn = CType(dtOutput.Rows(0), clsDrPIC)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataRow: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return drToReturn
	End Function

#End Region

#Region " Where function GetDataTable "
	''' <summary>
	''' Returns an instance of clsDtPIC containing all records in the PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPIC

		Dim dtOutput As clsDtPIC

		Try
			'Generic select for all abbriviated fields.
			Dim strSQL As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					' When no rows exist the result is an empty table, not Nothing.
					dtOutput = New clsDtPIC()
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

	''' <summary>
	''' Returns an instance of clsDtPIC containing all records in the PIC table.
	''' </summary>
	''' <param name="strOrderBy">Used for the ORDER BY clause.</param>
	''' <param name="scConnection">Already opened SQL Connection</param>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
					ByVal scConnection As SqlConnection) As clsDtPIC

		Dim dtOutput As clsDtPIC

		' BuildOrderBy runs inside the Try, so a bad sort string is reported the same way as a
		' query error.
		Try
			'Generic select for all abbriviated fields.
			Dim strSQL As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]" & _
				" ORDER BY " & BuildOrderBy(strOrderBy)

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dtOutput = New clsDtPIC()
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

	''' <summary>
	''' Returns an instance of clsDtPIC containing any records returned from the PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtPIC

		Dim dtOutput As clsDtPIC

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123))
			'   GetDataTable(SC, New SqlParameter("@fldPICName", "joh%"))
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.

			'generic select for all columns
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.
			'Assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				' Same column and literal-"%" rule as GetRecord.
				lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				'Apply the parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dtOutput = New clsDtPIC()
					' When nothing matches the result is an empty table, not Nothing.
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

	''' <summary>
	''' Returns an instance of clsDtPIC containing any records returned from the PIC table.
	''' </summary>
	''' <param name="strOrderBy">Used for the ORDER BY clause.</param>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPIC

		Dim dtOutput As clsDtPIC

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123))
			'   GetDataTable(SC, New SqlParameter("@fldPICName", "joh%"))
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.

			'generic select for all columns
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.
			'Assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			' ORDER BY must come after WHERE, so it is appended only once the conditions are in
			' place.
			strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				'Apply the parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dtOutput = New clsDtPIC()
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function
	''' <summary>
	''' Returns an instance of clsDtPIC containing any records returned from the PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtPIC

		Dim dtOutput As clsDtPIC

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123))
			'   GetDataTable(SC, New SqlParameter("@fldPICName", "joh%"))
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.

			'generic select for all columns
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.  String values use the LIKE
			' operator instead of the equals operator.
			'Also, assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				' Same LIKE rule as GetRecordLike: only String values become patterns.
				If TypeOf oSqlParameter.Value Is String Then
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & oSqlParameter.ParameterName)
				Else
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				'Apply the parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dtOutput = New clsDtPIC()
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

	''' <summary>
	''' Returns an instance of clsDtPIC containing any records returned from the PIC table.
	''' </summary>
	''' <param name="strOrderBy">Used for the ORDER BY clause.</param>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtPIC

		Dim dtOutput As clsDtPIC

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123))
			'   GetDataTable(SC, New SqlParameter("@fldPICName", "joh%"))
			'   GetDataTable(SC, New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.

			'generic select for all columns
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.  String values use the LIKE
			' operator instead of the equals operator.
			'Also, assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				If TypeOf oSqlParameter.Value Is String Then
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] LIKE " & oSqlParameter.ParameterName)
				Else
					lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			' ORDER BY is appended after the WHERE clause, and the sort terms are checked by
			' BuildOrderBy.
			strSQL &= " ORDER BY " & BuildOrderBy(strOrderBy)

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				'Apply the parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dtOutput = New clsDtPIC()
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

	''' <summary>
	''' Returns an instance of clsDtPIC containing any records with matching Primary Key column values.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="strfldPICCode">Primary Key Value: fldPICCode</param>
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal strfldPICCode As String) As clsDtPIC

		' Returns every row with this code, or an empty table when none matches.
		Dim dtOutput As clsDtPIC

		Try
			'generic select for Primary Key
			Dim strSQL As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]" & _
				" WHERE [fldPICCode] = @fldPICCode"

			'generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				'Apply the parameter.
				cmdToExecute.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					'Fill the dataset.
					dtOutput = New clsDtPIC()
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

	''' <summary>
	''' Returns an instance of clsDtPIC containing any records with matching Primary Key column values.
	''' </summary>
	''' <param name="strOrderBy">Used for the ORDER BY clause.</param>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="strfldPICCode">Primary Key Value: fldPICCode</param>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
			ByVal strfldPICCode As String) As clsDtPIC

		' Sorting applies only to the rows that share the given code.
		Dim dtOutput As clsDtPIC

		Try
			'generic select for Primary Key
			Dim strSQL As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]" & _
				" WHERE [fldPICCode] = @fldPICCode" & _
				" ORDER BY " & BuildOrderBy(strOrderBy)

			'generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				'Apply the parameter.
				cmdToExecute.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					'Fill the dataset.
					dtOutput = New clsDtPIC()
					daToExecute.Fill(dtOutput)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataTable: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

#End Region

#Region " Where function GetDataSet "
	''' <summary>
	''' Returns an instance of clsDsPIC containing all records in the PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPIC
		Dim dsOutput As clsDsPIC

		Try
			'Generic select for all abbriviated fields.
			Dim strSQL As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dsOutput = New clsDsPIC()
					' Same "PIC" table-name rule as GetRecord. The caller's connection stays open.
					daToExecute.Fill(dsOutput, "PIC")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dsOutput
	End Function

	''' <summary>
	''' Returns an instance of clsDsPIC containing all records in the PIC table.
	''' </summary>
	''' <param name="strOrderBy">Used for the ORDER BY clause.</param>
	''' <param name="scConnection">Already opened SQL Connection</param>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, _
					ByVal scConnection As SqlConnection) As clsDsPIC

		Dim dsOutput As clsDsPIC

		Try
			'Generic select for all abbriviated fields.
			Dim strSQL As String = "SELECT [fldPICCode], [fldPICName] FROM [PIC]" & _
				" ORDER BY " & BuildOrderBy(strOrderBy)

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dsOutput = New clsDsPIC()
					daToExecute.Fill(dsOutput, "PIC")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dsOutput
	End Function


	''' <summary>
	''' Returns an instance of clsDsPIC containing any records returned from the PIC table.
	''' </summary>
	''' <param name="scConnection">Already opened SQL Connection</param>
	''' <param name="aspParams">SqlParameters used to find the column values.</param>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsPIC

		Dim dsOutput As clsDsPIC

		Try
			'This function allows the user to pass a variety of 
			' parameters, e.g.:
			'   GetDataSet(SC, New SqlParameter("@fldPICCode", 123))
			'   GetDataSet(SC, New SqlParameter("@fldPICName", "joh%"))
			'   GetDataSet(SC, New SqlParameter("@fldPICCode", 123), New SqlParameter("@fldPICName", "joh%"))
			' etc.

			'generic select for all columns
			Dim strSQL As String

			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Loop through the parameters.
			'Assume there is a leading "@" in the parameter name.
			For Each oSqlParameter As SqlParameter In aspParams
				If Not oSqlParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oSqlParameter.ParameterName)
				End If

				' Same column rule as GetRecord. With no parameters the dataset holds every row.
				lstWhere.Add("[" & oSqlParameter.ParameterName.Trim(CChar("@")) & "] = " & oSqlParameter.ParameterName)
			Next

			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			'Generic command execution.
			Using cmdToExecute = New SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				'Apply the parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daToExecute = New SqlDataAdapter(cmdToExecute)
					dsOutput = New clsDsPIC()
					daToExecute.Fill(dsOutput, "PIC")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.GetDataSet: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try

		Return dsOutput
	End Function

#End Region

	''' <summary>
	''' Builds the ORDER BY list from column names, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
		' Each comma-separated term becomes one ORDER BY item. For example, "fldPICName desc, 1"
		' gives "[fldPICName] DESC, 1".
		Dim lstTerms As New List(Of String)
		For Each strTerm As String In strOrderBy.Split(","c)
			Dim strColumn As String = strTerm.Trim()
			Dim strDirection As String = ""
			' The direction is recognised only with a space before it, in any letter case, so a
			' term that is just "DESC" is treated as a column of that name. The lengths 5 and 4
			' remove exactly the matched " DESC" or " ASC".
			If strColumn.EndsWith(" DESC", StringComparison.OrdinalIgnoreCase) Then
				strDirection = " DESC"
				strColumn = strColumn.Substring(0, strColumn.Length - 5).TrimEnd()
			ElseIf strColumn.EndsWith(" ASC", StringComparison.OrdinalIgnoreCase) Then
				strDirection = " ASC"
				strColumn = strColumn.Substring(0, strColumn.Length - 4).TrimEnd()
			End If
			' A fully bracketed name is unwrapped and its doubled "]]" undone, so "[a]]b]" becomes
			' "a]b". It is bracketed again below, so bracketed and bare input give the same
			' result.
			If strColumn.Length > 1 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
				strColumn = strColumn.Substring(1, strColumn.Length - 2).Replace("]]", "]")
			End If
			' An empty string, a trailing comma or "[]" all produce an empty term and fail here.
			' Callers run this inside their Try, so the ArgumentException reaches them wrapped in
			' an ApplicationException. A Nothing strOrderBy fails at the Split and is wrapped the
			' same way.
			If strColumn.Length = 0 Then
				Throw New ArgumentException("Invalid ORDER BY term: " & strTerm)
			End If
			Dim intOrdinal As Integer
			' NumberStyles.None accepts only plain digits, with no sign or spaces. So "2" or "02"
			' becomes select-list position 2, which is fldPICName, while "-1" is bracketed as a
			' column name. Re-formatting drops leading zeros.
			If Integer.TryParse(strColumn, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, intOrdinal) Then
				lstTerms.Add(intOrdinal.ToString(Globalization.CultureInfo.InvariantCulture) & strDirection)
			Else
				' Any other term is bracketed with each "]" doubled, so SQL Server reads the whole
				' term as one identifier. A name that is not a PIC column fails when the query
				' runs.
				lstTerms.Add("[" & strColumn.Replace("]", "]]") & "]" & strDirection)
			End If
		Next
		' The result is never empty, because an empty term throws above.
		Return Join(lstTerms.ToArray, ", ")
	End Function

End Class
