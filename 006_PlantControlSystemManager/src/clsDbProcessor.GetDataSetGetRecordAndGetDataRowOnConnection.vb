Partial Friend NotInheritable Class clsDbProcessor
#Region " Methods "


	''' <summary>
	''' Retrieve a strongly typed dataset containing all of the records in the Processor table in the database.
	''' </summary>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]" & _
				" ORDER BY " & OrderByTerm(strOrderBy)

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing selected records in the Processor table in the database.
	''' </summary>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters to command
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing selected records in the Processor table in the database.
	''' </summary>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters to command
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing selected records in the Processor table in the database.
	''' </summary>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters to command
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing selected records in the Processor table in the database.
	''' </summary>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters to command
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing selected records in the Processor table in the database.
	''' </summary>
	''' <param name="lngfldProcessorID">fldProcessorID.</param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetDataSet( _
	 ByVal lngfldProcessorID As Long _
	 ) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]" & _
				" WHERE [fldProcessorID] = @fldProcessorID"

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters and assign values
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing selected records in the Processor table in the database.
	''' </summary>
	''' <param name="lngfldProcessorID">fldProcessorID.</param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldProcessorID As Long) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]" & _
				" WHERE [fldProcessorID] = @fldProcessorID" & _
				" ORDER BY " & OrderByTerm(strOrderBy)

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters and assign values
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing one record in the Processor table in the database.
	''' </summary>
	''' <param name="lngfldProcessorID">Primary key.</param>
	''' <returns>A strongly typed dataset containing the following columns:<para/>[fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]</returns>
	Friend Shared Function GetRecord( _
	 ByVal lngfldProcessorID As Long _
	 ) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
					" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
					" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
					" FROM [Processor]" & _
					" WHERE [fldProcessorID] = @fldProcessorID"

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters and assign values
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing one record in the Processor table in the database.
	''' </summary>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters to command
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieve a strongly typed dataset containing one record in the Processor table in the database.
	''' </summary>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>
	''' A strongly typed dataset containing the following columns:<para/>
	''' [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]
	''' </returns>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProcessor

		Dim dsData As clsDsProcessor
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")

			' Create and initialise a connection object from the connection string
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create and initialise a database command object from the SQL string and connection object.
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' Add parameters to command
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					' Create and initialise a database adapter object from the command object.
					' This will be used to fill the dataset.
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create a new data set to receive any retrieved data.
						dsData = New clsDsProcessor()

						' Fill the dataset with the recordset data.
						sdaAdapter.Fill(dsData, "Processor")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return dsData

	End Function

	''' <summary>
	''' Retrieves the first data row of the table.
	''' </summary>
	''' <param name="scConnection">An SQL connection to perform the query on. Must be valid and open.</param>
	''' <returns>clsDrProcessor</returns>
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlClient.SqlConnection _
	 ) As clsDrProcessor

		Dim drData As clsDrProcessor = Nothing
		Try
			' Build SQL
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"

			' Create and initialise a database command object from the SQL string and connection object.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' Create and initialise a database adapter object from the command object.
				' This will be used to fill the datatable.
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Create a new data table to receive the data row.
					Using dtData As New clsDtProcessor()

						' Fill the datatable with the recordset data.
						sdaAdapter.Fill(dtData)

						' Check for a record, and if it exists, return the first row.
						If dtData.Rows.Count > 0 Then
							drData = dtData.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return drData

	End Function

	''' <summary>
	''' Retrieves a data row based on the specified filter criteria.
	''' </summary>
	''' <param name="scConnection">An SQL connection to perform the query on. Must be valid and open.</param>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>clsDrProcessor</returns>
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsDrProcessor

		Dim drData As clsDrProcessor = Nothing
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")

			' Create and initialise a database command object from the SQL string and connection object.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' Add parameters to command
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Create and initialise a database adapter object from the command object.
				' This will be used to fill the datatable.
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Create a new data table to receive the data row.
					Using dtData As New clsDtProcessor()

						' Fill the datatable with the recordset data.
						sdaAdapter.Fill(dtData)

						' Check for a record, and if it exists, return the first row.
						If dtData.Rows.Count > 0 Then
							drData = dtData.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return drData

	End Function

	''' <summary>
	''' Retrieves a data row based on the specified filter criteria.
	''' </summary>
	''' <param name="scConnection">An SQL connection to perform the query on. Must be valid and open.</param>
	''' <param name="aspParams">An unordered list of 0 or more parameters to filter the data on. To create each parameter object, use the following syntax:<para/>
	''' <c>New SqlClient.SqlParameter("@ParameterName", value)</c><para/>
	''' Add each parameter to filter with to the array.
	''' </param>
	''' <returns>clsDrProcessor</returns>
	Friend Shared Function GetDataRowLike( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsDrProcessor

		Dim drData As clsDrProcessor = Nothing
		Try
			' Build SQL
			Dim strWhereClauseItems As New List(Of String)
			Dim strSql As String = _
				"SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], [fldProcessorCity]," & _
				" [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], [fldProcessorEmail]," & _
				" [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], [fldProcessorActive]" & _
				" FROM [Processor]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereClauseItems.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereClauseItems.Count > 0 Then strSql &= " WHERE " & Join(strWhereClauseItems.ToArray, " AND ")

			' Create and initialise a database command object from the SQL string and connection object.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' Add parameters to command
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				' Create and initialise a database adapter object from the command object.
				' This will be used to fill the datatable.
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' Create a new data table to receive the data row.
					Using dtData As New clsDtProcessor()

						' Fill the datatable with the recordset data.
						sdaAdapter.Fill(dtData)

						' Check for a record, and if it exists, return the first row.
						If dtData.Rows.Count > 0 Then
							drData = dtData.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProcessor.GetDataRow: Error retrieving data from table ""Processor"": " & ex.Message, ex)
		End Try

		' Return the retrieved data.
		Return drData

	End Function


#End Region
End Class
