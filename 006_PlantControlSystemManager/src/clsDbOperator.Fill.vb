Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbOperator

#Region " Public Class Methods "

#Region " FillLike "

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' The caller's SqlParameter objects are added to this command as they are. A parameter can
		' belong to only one SqlParameterCollection, so passing instances already added to another
		' command makes AddRange throw ArgumentException. Build fresh parameters for each call.
		Try
			#Region " Build Sql Condition Statement "

				' Initialize Condition String
				Dim strCondition As String = ""

				' Initialize Param Value Array List
				Dim alValue As New List(Of String)

				' Add Select Statement to Condition String
				strCondition &= "SELECT [fldOperatorCode], " & _
							"[fldOperatorName], " & _
							"[fldOperatorPassword], " & _
							"[fldOperatorMaster], " & _
							"[fldOperatorActive], " & _
							"[fldOperatorDomainUser], " & _
							"[fldOperatorMSAGraderCode], " & _
							"[fldOperatorDomainIdentifier], " & _
							"[fldOperatorTimeoutMinutes], " & _
							"[OperatorPreviledge] " & _
						"FROM [Operator]"

				' Loop through ASP Params
				For Each spParam As SqlParameter In aspParams

					' Throw Exception if ASP Param has no leading '@'
					If Not spParam.ParameterName.StartsWith("@") Then
						' Thrown inside the Try, so callers receive it wrapped in the general
						' ApplicationException. This text is kept in the outer message and as
						' InnerException.
						Throw New System.ApplicationException( _
							"Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
					End If

					' Add ASP Param and Table Field to Condition String
					If TypeOf spParam.Value Is String Then
						' Trim strips '@' from both ends of the name to get the column, while the
						' full name stays as the value placeholder.
						alValue.Add("[" & spParam.ParameterName.Trim( _
							New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
					Else
						' TypeOf Nothing Is String is False, so a parameter whose Value is Nothing
						' or DBNull ends up here with "=" rather than LIKE.
						alValue.Add("[" & spParam.ParameterName.Trim( _
							New Char() {"@"c}) & "] = " & spParam.ParameterName)
					End If

				Next

				' Does Condition Value Array List contain at least one Value
				If alValue.Count > 0 Then

					' Join Condition Value Array List and Add to Condition String
					strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

				End If

			#End Region

			'Create Connection using using statement to avoid closing connection mismatch
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				' Open Connection
				scConnection.Open()

				#Region " Build Select Command and Fill DataSet "

					' Create Command
					Using scCommand As New SqlCommand(strCondition, scConnection)

						' Set Command Timeout
						scCommand.CommandTimeout = 30

						' Add Parameters to SQL Command
						scCommand.Parameters.AddRange(aspParams)

						' Create DataAdapter
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)

							' Fill DataSet
							sdaDataAdapter.Fill(dsDataSet, "Operator")

						End Using ' sdaDataAdapter

					End Using ' scCommand

				#End Region

				' Close Connection
				scConnection.Close()

			End Using ' scConnection

		Catch Exp As ThreadAbortException

			' ThreadAbortException is rethrown unchanged so an abort is not disguised as an
			' ApplicationException. The runtime raises the abort again at the end of the Catch in
			' any case.
			Throw

		Catch Exp As Exception

			' Every other failure becomes an ApplicationException: the '@' check, the ORDER BY
			' check, connection and SQL errors. Its message names "clsDbOperator.Fill" whichever
			' overload ran, and the original exception is kept as InnerException.
			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Same filter rules as FillLike, with ORDER BY appended after the WHERE clause, where SQL
	''' Server requires it. The sort text goes through GetSafeOrderBy first.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		Try
			#Region " Build Sql Condition Statement "

				' Initialize Condition String
				Dim strCondition As String = ""

				' Initialize Param Value Array List
				Dim alValue As New List(Of String)

				' Add Select Statement to Condition String
				strCondition &= "SELECT [fldOperatorCode], " & _
							"[fldOperatorName], " & _
							"[fldOperatorPassword], " & _
							"[fldOperatorMaster], " & _
							"[fldOperatorActive], " & _
							"[fldOperatorDomainUser], " & _
							"[fldOperatorMSAGraderCode], " & _
							"[fldOperatorDomainIdentifier], " & _
							"[fldOperatorTimeoutMinutes], " & _
							"[OperatorPreviledge] " & _
						"FROM [Operator]"

				' Loop through ASP Params
				For Each spParam As SqlParameter In aspParams

					' Throw Exception if ASP Param has no leading '@'
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New System.ApplicationException( _
							"Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
					End If

					' Add ASP Param and Table Field to Condition String
					If TypeOf spParam.Value Is String Then
						alValue.Add("[" & spParam.ParameterName.Trim( _
							New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
					Else
						alValue.Add("[" & spParam.ParameterName.Trim( _
							New Char() {"@"c}) & "] = " & spParam.ParameterName)
					End If

				Next

				' Does Condition Value Array List contain at least one Value
				If alValue.Count > 0 Then

					' Join Condition Value Array List and Add to Condition String
					strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

				End If

				' Add Order By to Condition String
				strCondition &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

			#End Region

			'Create Connection using using statement to avoid closing connection mismatch
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				' Open Connection
				scConnection.Open()

				#Region " Build Select Command and Fill DataSet "

					' Create Command
					Using scCommand As New SqlCommand(strCondition, scConnection)

						' Set Command Timeout
						scCommand.CommandTimeout = 30

						' Add Parameters to SQL Command
						scCommand.Parameters.AddRange(aspParams)

						' Create DataAdapter
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)

							' Fill DataSet
							sdaDataAdapter.Fill(dsDataSet, "Operator")

						End Using ' sdaDataAdapter

					End Using ' scCommand

				#End Region

				' Close Connection
				scConnection.Close()

			End Using ' scConnection

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

#End Region

#Region " Fill "

	''' <summary>
	''' Loads the rows whose fldOperatorCode equals the given code. AddWithValue with an Int16 sends
	''' the value as smallint. Opens and closes its own connection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal shtfldOperatorCode As Int16)

		' Fill adds rows to the DataSet table named "Operator" and creates that table when
		' missing. Rows already there stay, so a second call without clearing the table adds the
		' rows again. If the table has a primary key, matching rows are refreshed instead.
		Try
			' Build SQL Select Statement
			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
					"[fldOperatorName], " & _
					"[fldOperatorPassword], " & _
					"[fldOperatorMaster], " & _
					"[fldOperatorActive], " & _
					"[fldOperatorDomainUser], " & _
					"[fldOperatorMSAGraderCode], " & _
					"[fldOperatorDomainIdentifier], " & _
					"[fldOperatorTimeoutMinutes], " & _
					"[OperatorPreviledge] " & _
				"FROM [Operator] " & _
				"WHERE [fldOperatorCode] = @fldOperatorCode"

			'Create Connection using using statement to avoid closing connection mismatch
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				' Open Connection
				scConnection.Open()

				#Region " Build Select Command and Fill DataSet "

					' Create Command
					Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection)

						' Set Command Timeout
						scCommand.CommandTimeout = 30

						' Add Parameters to SQL Command
						scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

						' Create DataAdapter
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)

							' Fill DataSet
							sdaDataAdapter.Fill(dsDataSet, "Operator")

						End Using ' sdaDataAdapter

					End Using ' scCommand

				#End Region

				' Close Connection
				scConnection.Close()

			End Using ' scConnection

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Same as Fill by operator code, with ORDER BY appended after the WHERE clause. The sort text
	''' is checked by GetSafeOrderBy inside the Try, so a rejected sort is wrapped like any other
	''' error.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal shtfldOperatorCode As Int16)

		Try
			' Build SQL Select Statement
			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
					"[fldOperatorName], " & _
					"[fldOperatorPassword], " & _
					"[fldOperatorMaster], " & _
					"[fldOperatorActive], " & _
					"[fldOperatorDomainUser], " & _
					"[fldOperatorMSAGraderCode], " & _
					"[fldOperatorDomainIdentifier], " & _
					"[fldOperatorTimeoutMinutes], " & _
					"[OperatorPreviledge] " & _
				"FROM [Operator] " & _
				"WHERE [fldOperatorCode] = @fldOperatorCode " & _
				"ORDER BY " & GetSafeOrderBy(strOrderBy)

			'Create Connection using using statement to avoid closing connection mismatch
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				' Open Connection
				scConnection.Open()

				#Region " Build Select Command and Fill DataSet "

					' Create Command
					Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection)

						' Set Command Timeout
						scCommand.CommandTimeout = 30

						' Add Parameters to SQL Command
						scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

						' Create DataAdapter
						Using sdaDataAdapter As New SqlDataAdapter(scCommand)

							' Fill DataSet
							sdaDataAdapter.Fill(dsDataSet, "Operator")

						End Using ' sdaDataAdapter

					End Using ' scCommand

				#End Region

				' Close Connection
				scConnection.Close()

			End Using ' scConnection

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Reads all rows on the caller's connection, which is never disposed here. SqlDataAdapter.Fill
	''' opens a closed connection and closes it again afterwards, and leaves an already open
	''' connection open. If the connection has a pending transaction, use an overload taking
	''' SqlTransaction. A command without that transaction throws InvalidOperationException.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try
#Region " Build Fill Sql Statement "

			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator]"

			' Create Command
			Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' All rows on the caller's connection, sorted. Connection handling is as in Fill with a
	''' connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
#Region " Build Fill Sql Statement "

			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator] " & _
					"ORDER BY " & GetSafeOrderBy(strOrderBy)

			' Create Command
			Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Unlike FillLike, every parameter is compared with "=", strings included. So '%' and '_' in a
	''' value are matched literally. Parameter names map to columns as in FillLike, and no
	''' parameters means no WHERE.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
#Region " Build Sql Condition Statement "

			' Initialize Condition String
			Dim strCondition As String = ""

			' Initialize Param Value Array List
			Dim alValue As New List(Of String)

			' Add Select Statement to Condition String
			strCondition &= "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator]"

			' Loop through ASP Params
			For Each spParam As SqlParameter In aspParams

				' Throw Exception if ASP Param has no leading '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If

				' Add ASP Param and Table Field to Condition String
				alValue.Add("[" & spParam.ParameterName.Trim( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' Does Condition Value Array List contain at least one Value
			If alValue.Count > 0 Then

				' Join Condition Value Array List and Add to Condition String
				strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

			End If

#End Region

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strCondition, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddRange(aspParams)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Exact-match filter on the caller's connection with ORDER BY appended after the WHERE clause.
	''' Parameters must not already belong to another command.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
#Region " Build Sql Condition Statement "

			' Initialize Condition String
			Dim strCondition As String = ""

			' Initialize Param Value Array List
			Dim alValue As New List(Of String)

			' Add Select Statement to Condition String
			strCondition &= "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator]"

			' Loop through ASP Params
			For Each spParam As SqlParameter In aspParams

				' Throw Exception if ASP Param has no leading '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If

				' Add ASP Param and Table Field to Condition String
				alValue.Add("[" & spParam.ParameterName.Trim( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' Does Condition Value Array List contain at least one Value
			If alValue.Count > 0 Then

				' Join Condition Value Array List and Add to Condition String
				strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

			End If

			' Add Order By to Condition String
			strCondition &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

#End Region

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strCondition, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddRange(aspParams)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' LIKE for strings and "=" for other values, as in FillLike, but on the caller's connection.
	''' Fill opens and closes that connection only if it was closed.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)

		Try
#Region " Build Sql Condition Statement "

			' Initialize Condition String
			Dim strCondition As String = ""

			' Initialize Param Value Array List
			Dim alValue As New List(Of String)

			' Add Select Statement to Condition String
			strCondition &= "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator]"

			' Loop through ASP Params
			For Each spParam As SqlParameter In aspParams

				' Throw Exception if ASP Param has no leading '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If

				' Add ASP Param and Table Field to Condition String
				If TypeOf spParam.Value Is String Then
					alValue.Add("[" & spParam.ParameterName.Trim( _
						New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alValue.Add("[" & spParam.ParameterName.Trim( _
						New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			' Does Condition Value Array List contain at least one Value
			If alValue.Count > 0 Then

				' Join Condition Value Array List and Add to Condition String
				strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

			End If

#End Region

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strCondition, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddRange(aspParams)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' FillLike rules on the caller's connection, followed by the checked ORDER BY.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter)

		Try
#Region " Build Sql Condition Statement "

			' Initialize Condition String
			Dim strCondition As String = ""

			' Initialize Param Value Array List
			Dim alValue As New List(Of String)

			' Add Select Statement to Condition String
			strCondition &= "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator]"

			' Loop through ASP Params
			For Each spParam As SqlParameter In aspParams

				' Throw Exception if ASP Param has no leading '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If

				' Add ASP Param and Table Field to Condition String
				If TypeOf spParam.Value Is String Then
					alValue.Add("[" & spParam.ParameterName.Trim( _
						New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alValue.Add("[" & spParam.ParameterName.Trim( _
						New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			' Does Condition Value Array List contain at least one Value
			If alValue.Count > 0 Then

				' Join Condition Value Array List and Add to Condition String
				strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

			End If

			' Add Order By to Condition String
			strCondition &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

#End Region

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strCondition, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddRange(aspParams)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Single operator code, sent as smallint, on the caller's connection. Connection ownership
	''' stays with the caller.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal shtfldOperatorCode As Int16)

		Try
			' Build SQL Select Statement
			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
					"[fldOperatorName], " & _
					"[fldOperatorPassword], " & _
					"[fldOperatorMaster], " & _
					"[fldOperatorActive], " & _
					"[fldOperatorDomainUser], " & _
					"[fldOperatorMSAGraderCode], " & _
					"[fldOperatorDomainIdentifier], " & _
					"[fldOperatorTimeoutMinutes], " & _
					"[OperatorPreviledge] " & _
				"FROM [Operator] " & _
				"WHERE [fldOperatorCode] = @fldOperatorCode"

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Single operator code on the caller's connection, sorted by the checked ORDER BY text.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal shtfldOperatorCode As Int16)

		Try
			' Build SQL Select Statement
			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
					"[fldOperatorName], " & _
					"[fldOperatorPassword], " & _
					"[fldOperatorMaster], " & _
					"[fldOperatorActive], " & _
					"[fldOperatorDomainUser], " & _
					"[fldOperatorMSAGraderCode], " & _
					"[fldOperatorDomainIdentifier], " & _
					"[fldOperatorTimeoutMinutes], " & _
					"[OperatorPreviledge] " & _
				"FROM [Operator] " & _
				"WHERE [fldOperatorCode] = @fldOperatorCode " & _
				"ORDER BY " & GetSafeOrderBy(strOrderBy)

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' The command is enlisted in stTransaction, which must belong to scConnection and still be
	''' pending. The read sees that transaction's uncommitted changes, and locks taken by it are
	''' held until the caller commits or rolls back.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			' Build SQL Select Statement
			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
					"[fldOperatorName], " & _
					"[fldOperatorPassword], " & _
					"[fldOperatorMaster], " & _
					"[fldOperatorActive], " & _
					"[fldOperatorDomainUser], " & _
					"[fldOperatorMSAGraderCode], " & _
					"[fldOperatorDomainIdentifier], " & _
					"[fldOperatorTimeoutMinutes], " & _
					"[OperatorPreviledge] " & _
				"FROM [Operator]"

			' Create Command
			Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection, stTransaction)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' All rows inside the caller's transaction, sorted. The transaction and connection stay owned
	''' by the caller.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			' Build SQL Select Statement
			Dim strSqlSelectStatement As String = "SELECT [fldOperatorCode], " & _
					"[fldOperatorName], " & _
					"[fldOperatorPassword], " & _
					"[fldOperatorMaster], " & _
					"[fldOperatorActive], " & _
					"[fldOperatorDomainUser], " & _
					"[fldOperatorMSAGraderCode], " & _
					"[fldOperatorDomainIdentifier], " & _
					"[fldOperatorTimeoutMinutes], " & _
					"[OperatorPreviledge] " & _
				"FROM [Operator] " & _
				"ORDER BY " & GetSafeOrderBy(strOrderBy)

			' Create Command
			Using scCommand As New SqlCommand(strSqlSelectStatement, scConnection, stTransaction)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Exact-match filter, as in Fill with a connection and parameters, executed inside the
	''' caller's transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
#Region " Build Sql Condition Statement "

			' Initialize Condition String
			Dim strCondition As String = ""

			' Initialize Param Value Array List
			Dim alValue As New List(Of String)

			' Add Select Statement to Condition String
			strCondition &= "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator]"

			' Loop through ASP Params
			For Each spParam As SqlParameter In aspParams

				' Throw Exception if ASP Param has no leading '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					' Wrapped by the general Catch below like every other error in this method.
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If

				' Add ASP Param and Table Field to Condition String
				alValue.Add("[" & spParam.ParameterName.Trim( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' Does Condition Value Array List contain at least one Value
			If alValue.Count > 0 Then

				' Join Condition Value Array List and Add to Condition String
				strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

			End If

#End Region

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strCondition, scConnection, stTransaction)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddRange(aspParams)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Exact-match filter inside the caller's transaction, with ORDER BY appended after the WHERE
	''' clause.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter)

		Try
#Region " Build Sql Condition Statement "

			' Initialize Condition String
			Dim strCondition As String = ""

			' Initialize Param Value Array List
			Dim alValue As New List(Of String)

			' Add Select Statement to Condition String
			strCondition &= "SELECT [fldOperatorCode], " & _
						"[fldOperatorName], " & _
						"[fldOperatorPassword], " & _
						"[fldOperatorMaster], " & _
						"[fldOperatorActive], " & _
						"[fldOperatorDomainUser], " & _
						"[fldOperatorMSAGraderCode], " & _
						"[fldOperatorDomainIdentifier], " & _
						"[fldOperatorTimeoutMinutes], " & _
						"[OperatorPreviledge] " & _
					"FROM [Operator]"

			' Loop through ASP Params
			For Each spParam As SqlParameter In aspParams

				' Throw Exception if ASP Param has no leading '@'
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. " & _
						"Parameter: " & spParam.ParameterName)
				End If

				' Add ASP Param and Table Field to Condition String
				alValue.Add("[" & spParam.ParameterName.Trim( _
					New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' Does Condition Value Array List contain at least one Value
			If alValue.Count > 0 Then

				' Join Condition Value Array List and Add to Condition String
				strCondition &= " WHERE " & String.Join(" AND ", alValue.ToArray)

			End If

			' Add Order By to Condition String
			strCondition &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

#End Region

#Region " Build Select Command and Fill DataSet "

			' Create Command
			Using scCommand As New SqlCommand(strCondition, scConnection, stTransaction)

				' Set Command Timeout
				scCommand.CommandTimeout = 30

				' Add Parameters to SQL Command
				scCommand.Parameters.AddRange(aspParams)

				' Create DataAdapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Fill DataSet
					sdaDataAdapter.Fill(dsDataSet, "Operator")

				End Using ' sdaDataAdapter

			End Using ' scCommand

#End Region

		Catch Exp As ThreadAbortException

			Throw

		Catch Exp As Exception

			Throw New System.ApplicationException( _
				"clsDbOperator.Fill: Error retrieving data " & _
				"from table ""Operator"": " & Exp.Message, Exp)

		End Try

	End Sub

#End Region

#End Region

#Region " Private Class Methods "

	''' <summary>
	''' Checks the characters of the sort text, and that each comma-separated item is one column
	''' name optionally followed by ASC or DESC. Letters (any Unicode letter),
	''' digits, '_', '[', ']', '.', ',' and space are allowed. So "[fldOperatorName] DESC,
	''' fldOperatorCode" passes and "fldOperatorName-1" throws on the '-'. Column names and ASC/DESC
	''' are not matched against the table; an unknown column is reported by SQL Server only when the
	''' command runs.
	''' </summary>
	Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String

		' Allow only column names, brackets, dots, commas and spaces
		For Each chrValue As Char In If(strOrderBy, "")
			' If(strOrderBy, "") lets Nothing loop as an empty string instead of throwing
			' NullReferenceException.
			If Not (Char.IsLetterOrDigit(chrValue) OrElse "_[]., ".IndexOf(chrValue) >= 0) Then
				' Every caller runs this inside its Try, so this message reaches callers wrapped
				' in the "Error retrieving data" ApplicationException, before any command is
				' executed.
				Throw New System.ApplicationException( _
					"Invalid ORDER BY clause: " & strOrderBy)
			End If
		Next

		' Each comma-separated item must be one column name, optionally followed by ASC or DESC
		If Not String.IsNullOrEmpty(strOrderBy) Then
			For Each strItem As String In strOrderBy.Split(","c)
				If Not Regex.IsMatch(strItem, "^\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
					Throw New System.ApplicationException( _
						"Invalid ORDER BY clause: " & strOrderBy)
				End If
			Next
		End If

		Return OrderByTerm(strOrderBy)

	End Function

#End Region

End Class
