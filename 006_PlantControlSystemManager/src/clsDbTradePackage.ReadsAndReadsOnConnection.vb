Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTradePackage

#Region " Public Shared Methods "

#Region " GetDataSet Methods "

#Region " GetDataSetSort Methods "

	''' <summary>
	''' Returns every TradePackage row, ordered by strOrderBy, which is placed into the SQL text as
	''' given.
	''' </summary>
	Friend Shared Function GetDataSetSort _
		( _
			ByVal strOrderBy As String _
		) _
		As clsDsTradePackage

		' The variable is declared without a value. Every path either assigns it inside the Using
		' block or throws, so Nothing is never returned.
		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage] " & _
					"ORDER BY " & OrderByTerm(strOrderBy)

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Each call opens its own connection from the global connection string and
				' releases it before returning.
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					' The timeout is in seconds. A query still running after 30 seconds fails with
					' a SqlException, which the Catch below wraps.
					cmCommand.CommandTimeout = 30

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						' The table name here must match the typed table in clsDsTradePackage so
						' the rows fill that table rather than a new one.
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so that a thread abort is not reported as
			' a data retrieval error.
			Throw

		Catch ex As Exception
			' Any other failure, including connection, timeout and SQL errors, is wrapped with the
			' table name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbTradePackage.GetDataSet: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function

#End Region

#Region " GetDataSet Methods "

	''' <summary>
	''' Returns the rows that match every parameter exactly, in the data set's TradePackage table.
	''' No order is guaranteed.
	''' </summary>
	Friend Shared Function GetDataSet _
		( _
			ByVal ParamArray aspParams() As SqlParameter _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				' This check runs inside the Try, so callers receive this exception wrapped in the
				' ApplicationException from the Catch below, with the data retrieval prefix added.
				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				' The parameter name doubles as the column name: "@fldTradePackageActive" becomes
				' "[fldTradePackageActive] = @fldTradePackageActive". Trim strips '@' from both
				' ends, so each name must equal a TradePackage column once the '@' is removed.
				aryWhereList.Add("[" & _
					spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParameter.ParameterName)

			Next spParameter

			If aryWhereList.Count > 0 Then
				' Each parameter adds one condition and all are joined with AND. With no
				' parameters there is no WHERE clause and every row is returned.
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					' A SqlParameter can belong to only one command's parameter collection, so
					' each call needs its own parameter objects; passing the same instances into a
					' second call fails.
					cmCommand.Parameters.AddRange(aspParams)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataSet: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function


	''' <summary>
	''' This uses the same filter as the parameter-array GetDataSet, then adds ORDER BY strOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetSort _
		( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				aryWhereList.Add("[" & _
					spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParameter.ParameterName)

			Next spParameter

			If aryWhereList.Count > 0 Then
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			' strOrderBy is appended exactly as given after the WHERE clause, so it must be a
			' complete ORDER BY list such as "[fldTradePackageDescription] DESC".
			strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataSet: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function

#End Region

#Region " GetDataSetLike Methods "

	''' <summary>
	''' Works like the parameter-array GetDataSet, except that String values are matched with LIKE.
	''' </summary>
	Friend Shared Function GetDataSetLike _
		( _
			ByVal ParamArray aspParams() As SqlParameter _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				' String values are compared with LIKE, so the caller puts any '%' or '_'
				' wildcards into the value itself; without them the match behaves like equality.
				' Values of any other type are compared with =.
				If TypeOf spParameter.Value Is String Then

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParameter.ParameterName)

				Else

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParameter.ParameterName)

				End If

			Next spParameter

			If aryWhereList.Count > 0 Then
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataSet: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function


	''' <summary>
	''' This is GetDataSetLike with the results ordered by strOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort _
		( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				If TypeOf spParameter.Value Is String Then

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParameter.ParameterName)

				Else

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParameter.ParameterName)

				End If

			Next spParameter

			If aryWhereList.Count > 0 Then
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataSet: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function

#End Region

#Region " Primary Key GetDataSet Methods "

	''' <summary>
	''' Returns the rows whose code equals strfldTradePackageCode. If no code matches, the data set
	''' is empty rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataSet _
		( _
			ByVal strfldTradePackageCode As String _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage] " & _
					"WHERE [fldTradePackageCode] = @fldTradePackageCode"

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the String. Passing Nothing leaves the
					' parameter with no value, so the server rejects the query as missing a
					' parameter and the error surfaces as the ApplicationException below.
					cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataSet: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function


	''' <summary>
	''' This is the single-code query with ORDER BY strOrderBy appended as given.
	''' </summary>
	Friend Shared Function GetDataSetSort _
		( _
			ByVal strOrderBy As String, _
			ByVal strfldTradePackageCode As String _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage] " & _
					"WHERE [fldTradePackageCode] = @fldTradePackageCode" & _
					" ORDER BY " & OrderByTerm(strOrderBy)

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataSet: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function

#End Region

#End Region

#Region " GetRecord Methods "

	''' <summary>
	''' This runs the same query as GetDataSet(strfldTradePackageCode); only the error prefix
	''' differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal strfldTradePackageCode As String) As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage] " & _
					"WHERE [fldTradePackageCode] = @fldTradePackageCode"

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetRecord: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function


	''' <summary>
	''' This runs the same query as the parameter-array GetDataSet. Callers get a data set back and
	''' must check its row count to find out whether a record exists.
	''' </summary>
	Friend Shared Function GetRecord _
		( _
			ByVal ParamArray aspParams() As SqlParameter _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				aryWhereList.Add("[" & _
					spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParameter.ParameterName)

			Next spParameter

			If aryWhereList.Count > 0 Then
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetRecord: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function


	''' <summary>
	''' This runs the same query as GetDataSetLike, but errors are reported under GetRecord.
	''' </summary>
	Friend Shared Function GetRecordLike _
		( _
			ByVal ParamArray aspParams() As SqlParameter _
		) _
		As clsDsTradePackage

		Dim dsDataSet As clsDsTradePackage

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				If TypeOf spParameter.Value Is String Then

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParameter.ParameterName)

				Else

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParameter.ParameterName)

				End If

			Next spParameter

			If aryWhereList.Count > 0 Then
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			' get a configured DbCommand object
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)

					' create the dataadapter using the command object
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' create and fill the dataset using the dataadapter
						dsDataSet = New clsDsTradePackage()
						daAdapter.Fill(dsDataSet, "TradePackage")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetRecord: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the dataset
		Return dsDataSet

	End Function

#End Region

#Region " GetDataRow Methods "

	''' <summary>
	''' Uses the caller's connection and does not dispose it. Returns the first row of the
	''' unfiltered table, or Nothing when the table is empty. With no ORDER BY, which row comes
	''' first is not defined.
	''' </summary>
	Friend Shared Function GetDataRow _
		( _
			ByVal scConnection As SqlConnection _
			) _
			As clsDbTradePackage.clsDrTradePackage

		' This starts as Nothing, so an empty result returns Nothing instead of raising an error.
		Dim drRow As clsDbTradePackage.clsDrTradePackage = Nothing

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
			"SELECT [fldTradePackageCode], " &
					"[fldTradePackageDescription], " &
					"[fldTradePackageButtonSet], " &
					"[fldTradePackageActive] " &
			"FROM [TradePackage]"

			' get a configured DbCommand object
			Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
				' Fill opens scConnection if it is closed and closes it again afterwards, so the
				' caller may pass it open or closed. An open connection is left open.
				cmCommand.CommandTimeout = 30

				' create the dataadapter using the command object
				Using daAdapter As New SqlDataAdapter(cmCommand)

					' create a TradePackage datatable
					Using dtTradePackage As New clsDbTradePackage.clsDtTradePackage

						' fill the datatable using the dataadapter
						daAdapter.Fill(dtTradePackage)

						' check that at least one row was returned
						If dtTradePackage.Rows.Count > 0 Then

							' get the row
							drRow = dtTradePackage.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataRow: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		Return drRow

	End Function


	''' <summary>
	''' Returns the first row that matches every parameter exactly, or Nothing. With several matches
	''' and no ORDER BY, which row comes first is not defined.
	''' </summary>
	Friend Shared Function GetDataRow _
		( _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter _
			) _
			As clsDbTradePackage.clsDrTradePackage

		Dim drRow As clsDbTradePackage.clsDrTradePackage = Nothing

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				aryWhereList.Add("[" & _
					spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParameter.ParameterName)

			Next spParameter

			If aryWhereList.Count > 0 Then
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			' get a configured DbCommand object
			Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				' create the dataadapter using the command object
				Using daAdapter As New SqlDataAdapter(cmCommand)

					' create a TradePackage datatable
					Using dtTradePackage As New clsDbTradePackage.clsDtTradePackage

						' fill the datatable using the dataadapter
						daAdapter.Fill(dtTradePackage)

						' check that at least one row was returned
						If dtTradePackage.Rows.Count > 0 Then

							' get the row
							drRow = dtTradePackage.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataRow: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		Return drRow

	End Function


	''' <summary>
	''' Works like the parameter-array GetDataRow, except that String values are matched with LIKE.
	''' A pattern can match many rows, and only the first is returned.
	''' </summary>
	Friend Shared Function GetDataRowLike _
		( _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter _
			) _
			As clsDbTradePackage.clsDrTradePackage

		Dim drRow As clsDbTradePackage.clsDrTradePackage = Nothing

		Try

			' define the select command text and initialize a where clause list
			Dim strSelectCmd As String
			Dim aryWhereList As New Generic.List(Of String)
			Dim spParameter As SqlParameter

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			For Each spParameter In aspParams

				If Not spParameter.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
						"Parameter: " & spParameter.ParameterName)

				If TypeOf spParameter.Value Is String Then

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParameter.ParameterName)

				Else

					aryWhereList.Add("[" & _
						spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParameter.ParameterName)

				End If

			Next spParameter

			If aryWhereList.Count > 0 Then
				strSelectCmd &= " WHERE " & Join(aryWhereList.ToArray, " AND ")
			End If

			' get a configured DbCommand object
			Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				' create the dataadapter using the command object
				Using daAdapter As New SqlDataAdapter(cmCommand)

					' create a TradePackage datatable
					Using dtTradePackage As New clsDbTradePackage.clsDtTradePackage

						' fill the datatable using the dataadapter
						daAdapter.Fill(dtTradePackage)

						' check that at least one row was returned
						If dtTradePackage.Rows.Count > 0 Then

							' get the row
							drRow = dtTradePackage.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataRow: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		Return drRow

	End Function

#Region " Primary Key GetDataRow Methods "

	''' <summary>
	''' Returns the row with this code, or Nothing when no row matches. Passing Nothing for the code
	''' makes the query fail rather than return Nothing.
	''' </summary>
	Friend Shared Function GetDataRow _
		( _
			ByVal scConnection As SqlConnection, _
			ByVal strfldTradePackageCode As String _
		) _
		As clsDbTradePackage.clsDrTradePackage

		Dim drRow As clsDbTradePackage.clsDrTradePackage = Nothing

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage] " & _
					"WHERE [fldTradePackageCode] = @fldTradePackageCode"

			' get a configured DbCommand object
			Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

				' create the dataadapter using the command object
				Using daAdapter As New SqlDataAdapter(cmCommand)

					' create a TradePackage datatable
					Using dtTradePackage As New clsDbTradePackage.clsDtTradePackage

						' fill the datatable using the dataadapter
						daAdapter.Fill(dtTradePackage)

						' check that at least one row was returned
						If dtTradePackage.Rows.Count > 0 Then

							' get the row
							drRow = dtTradePackage.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataRow: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		Return drRow

	End Function

#End Region

#End Region

#Region " GetDataTable Methods "

	''' <summary>
	''' Returns every row in a new table owned by the caller. An empty TradePackage gives an empty
	''' table, not Nothing. Fill restores the connection to the state it was passed in.
	''' </summary>
	Friend Shared Function GetDataTable _
		( _
			ByVal scConnection As SqlConnection _
		) _
		As clsDbTradePackage.clsDtTradePackage

		Dim dtTradePackage As clsDbTradePackage.clsDtTradePackage

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage]"

			' get a configured DbCommand object
			Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
				cmCommand.CommandTimeout = 30

				' create the dataadapter using the command object
				Using daAdapter As New SqlDataAdapter(cmCommand)

					' create a TradePackage datatable
					dtTradePackage = New clsDbTradePackage.clsDtTradePackage

					' fill the datatable using the dataadapter
					daAdapter.Fill(dtTradePackage)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataTable: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the datatable
		Return dtTradePackage

	End Function


	''' <summary>
	''' This is GetDataTable with ORDER BY strOrderBy appended as given. strOrderBy comes before the
	''' connection in the argument list.
	''' </summary>
	Friend Shared Function GetDataTableSort _
		( _
			ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection _
		) _
		As clsDbTradePackage.clsDtTradePackage

		Dim dtTradePackage As clsDbTradePackage.clsDtTradePackage

		Try

			' define the select command text
			Dim strSelectCmd As String

			' create the select command
			strSelectCmd = _
				"SELECT [fldTradePackageCode], " & _
							 "[fldTradePackageDescription], " & _
							 "[fldTradePackageButtonSet], " & _
							 "[fldTradePackageActive] " & _
					"FROM [TradePackage] " & _
					"ORDER BY " & OrderByTerm(strOrderBy)

			' get a configured DbCommand object
			Using cmCommand As New SqlCommand(strSelectCmd, scConnection)
				cmCommand.CommandTimeout = 30

				' create the dataadapter using the command object
				Using daAdapter As New SqlDataAdapter(cmCommand)

					' create a TradePackage datatable
					dtTradePackage = New clsDbTradePackage.clsDtTradePackage

					' fill the datatable using the dataadapter
					daAdapter.Fill(dtTradePackage)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbTradePackage.GetDataTable: " & _
				"Error retrieving data from table ""TradePackage"": " & ex.Message, ex)

		End Try

		' return the datatable
		Return dtTradePackage

	End Function

#End Region

#End Region

End Class
