Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbSex

#Region "lFill Methods"

	''' <summary>
	''' Loads every row of [Sex] into the "Sex" table of dsDataSet over a connection opened and
	''' closed here. The overloads below differ only in filter, sort and whose connection is used.
	''' All of them fill the same table name with the same three columns.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex]"

			'Create the database connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				'Open the connection.
				scConnection.Open()

				'Create the database command for the select operation.
				Using cmdCommand As New SqlCommand(strSelect, scConnection)
					' The timeout is in seconds and covers running the query. Opening the
					' connection is governed by the connection string.
					cmdCommand.CommandTimeout = 30

					'Create a DataAdapter for the select command.
					'Associate the select command with the DataAdapter.
					'Fill the called DataSet.
					Using adpAdapter As New SqlDataAdapter(cmdCommand)

						' Fill adds rows to the table named "Sex", creating it with its columns if
						' the dataset has none, even when no row is returned. Calling again on the
						' same dataset appends the rows a second time unless that table has a
						' primary key, in which case matching rows are refreshed.
						adpAdapter.Fill(dsDataSet, "Sex")
					End Using

				End Using

				'Close the connection.
				scConnection.Close()

			End Using
		Catch ex As ThreadAbortException
			' A thread abort is rethrown unchanged so it keeps its own type instead of being
			' wrapped in the ApplicationException below.
			Throw
		Catch ex As Exception
			' Every other failure, including connection, SQL and timeout errors, reaches the
			' caller as ApplicationException with the original kept as InnerException.
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' strOrderBy is placed in the SQL text unchanged and must be a valid ORDER BY list such as
	''' "[fldSexDescription], [fldSexCode]". Nothing or "" leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex] ORDER BY " & OrderByTerm(strOrderBy)

			'Create the database connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				'Open the connection.
				scConnection.Open()

				'Create the database command for the select operation.
				Using cmdCommand As New SqlCommand(strSelect, scConnection)
					cmdCommand.CommandTimeout = 30

					'Create a DataAdapter for the select command.
					'Associate the select command with the DataAdapter.
					'Fill the called DataSet.
					Using adpAdapter As New SqlDataAdapter(cmdCommand)

						adpAdapter.Fill(dsDataSet, "Sex")
					End Using

				End Using

				'Close the connection.
				scConnection.Close()

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

    ''' <summary>
    ''' Returns rows where each column named by a parameter equals that parameter's value.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            'Build the select query.
            strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                  "FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                ' This is checked before anything is sent, because the name is written into the
                ' SQL text both as column and as placeholder. A parameter whose name is Nothing
                ' fails here on StartsWith and is wrapped like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The parameter name is also the column name. Trim drops every leading and
                ' trailing "@", so "@fldSexActive" gives "[fldSexActive] = @fldSexActive". A name
                ' that is not a column of [Sex] fails at the server and comes back wrapped in the
                ' ApplicationException below.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                ' Conditions are only ever joined with AND. Two parameters give "WHERE
                ' [fldSexActive] = @fldSexActive AND [fldSexCode] = @fldSexCode". With an empty
                ' ParamArray the WHERE is left off and every row of [Sex] is returned.
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'Create the database connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create the database command for the select operation.
                Using cmdCommand As New SqlCommand(strSelect, scConnection)

                    'Add the parameters to the select command.
                    cmdCommand.CommandTimeout = 30
                    ' The caller's parameter objects join this command's collection. The same
                    ' instances cannot then be added to another command without first being
                    ' removed from this one.
                    cmdCommand.Parameters.AddRange(aspParams)

                    'Create a DataAdapter for the select command.
                    'Associate the select command with the DataAdapter.
                    'Fill the called DataSet.
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        adpAdapter.Fill(dsDataSet, "Sex")
                    End Using

                End Using

                'Close the connection.
                scConnection.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This is the equality filter of the ParamArray Fill with strOrderBy appended after the WHERE.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            'Build the select query.
            strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " &
                      "FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to follow the WHERE for the statement to be valid. strOrderBy goes into
            ' the text as is, so it must be a column list of [Sex] such as "[fldSexDescription]
            ' DESC".
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the database connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create the database command for the select operation.
                Using cmdCommand As New SqlCommand(strSelect, scConnection)

                    'Add the parameters to the select command.
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    'Create a DataAdapter for the select command.
                    'Associate the select command with the DataAdapter.
                    'Fill the called DataSet.
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        adpAdapter.Fill(dsDataSet, "Sex")
                    End Using

                End Using

                'Close the connection.
                scConnection.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the ParamArray Fill, except that string values are matched with LIKE and all
    ''' other values with "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            'Build the select query.
            strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                  "FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values get LIKE. The caller must put any wildcards (% or _) in the
                ' value itself, otherwise only the whole value matches. DBNull, Boolean and
                ' numeric values fall through to "=".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'Create the database connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create the database command for the select operation.
                Using cmdCommand As New SqlCommand(strSelect, scConnection)

                    'Add the parameters to the select command.
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    'Create a DataAdapter for the select command.
                    'Associate the select command with the DataAdapter.
                    'Fill the called DataSet.
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        adpAdapter.Fill(dsDataSet, "Sex")
                    End Using

                End Using

                'Close the connection.
                scConnection.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This is the FillLike filter with strOrderBy appended after the WHERE.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            'Build the select query.
            strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                  "FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the database connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                'Open the connection.
                scConnection.Open()

                'Create the database command for the select operation.
                Using cmdCommand As New SqlCommand(strSelect, scConnection)

                    'Add the parameters to the select command.
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)

                    'Create a DataAdapter for the select command.
                    'Associate the select command with the DataAdapter.
                    'Fill the called DataSet.
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        adpAdapter.Fill(dsDataSet, "Sex")
                    End Using

                End Using

                'Close the connection.
                scConnection.Close()

            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the rows whose code equals strfldSexCode. With no match the "Sex" table gets its
    ''' columns but no new rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldSexCode As String)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex] WHERE [fldSexCode] = @fldSexCode"

			'Create the database connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				'Open the connection.
				scConnection.Open()

				'Create the database command for the select operation.
				Using cmdCommand As New SqlCommand(strSelect, scConnection)

					'Add the parameters to the select command.
					cmdCommand.CommandTimeout = 30
					' AddWithValue types the value as NVarChar from the String. A Nothing code
					' leaves the parameter without a value, so the server reports it as not
					' supplied and the call fails.
					cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

					'Create a DataAdapter for the select command.
					'Associate the select command with the DataAdapter.
					'Fill the called DataSet.
					Using adpAdapter As New SqlDataAdapter(cmdCommand)

						adpAdapter.Fill(dsDataSet, "Sex")
					End Using

				End Using

				'Close the connection.
				scConnection.Close()

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' The code filter is a fixed parameter, so only strOrderBy is added to the text.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldSexCode As String)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex] WHERE [fldSexCode] = @fldSexCode ORDER BY " & OrderByTerm(strOrderBy)

			'Create the database connection.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				'Open the connection.
				scConnection.Open()

				'Create the database command for the select operation.
				Using cmdCommand As New SqlCommand(strSelect, scConnection)

					'Add the parameters to the select command.
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

					'Create a DataAdapter for the select command.
					'Associate the select command with the DataAdapter.
					'Fill the called DataSet.
					Using adpAdapter As New SqlDataAdapter(cmdCommand)

						adpAdapter.Fill(dsDataSet, "Sex")
					End Using

				End Using

				'Close the connection.
				scConnection.Close()

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' The connection belongs to the caller and is neither closed nor disposed here.
	''' SqlDataAdapter.Fill opens it if it is closed and closes it again afterwards; a connection
	''' that is already open is left open.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex]"

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection)

				'Create a data adapter for the select command.
				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					' This fails if the caller's connection has a pending transaction, because the
					' command is not enlisted in it. Use the overloads that take a SqlTransaction
					' in that case.
					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Runs over the caller's connection, which Fill opens and closes only if it was closed.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex] ORDER BY " & OrderByTerm(strOrderBy)

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection)

				'Create a data adapter for the select command.
				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Builds the same equality filter as the ParamArray Fill but runs it on the caller's
	''' connection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

            Dim strSelect As String
            Dim lstWhere As New List(Of String)

            'Build the select query.
            strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
                  "FROM [Sex]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            'Create the database command for the select operation.
            Using cmdCommand As New SqlCommand(strSelect, scConnection)

                'Add the parameters to the select command.
                'Create a data adapter for the select command.
                'Associate the select command with the data adapter.
                'Fill the called data set.
                cmdCommand.CommandTimeout = 30
                ' Once added here, the parameter instances are held by this command's collection
                ' and cannot be reused on another command without removal.
                cmdCommand.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "Sex")
                End Using

            End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' This is the equality filter with strOrderBy appended, run on the caller's connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			'Build the select query.
			strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					  "FROM [Sex]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection)

				'Add the parameters to the select command.
				'Create a data adapter for the select command.
				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)

					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & 
                                           ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' This is the LIKE filter for string values, run on the caller's connection.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			'Build the select query.
			strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					  "FROM [Sex]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Only String values get LIKE, and the wildcards must be in the value. Other types
				' are compared with "=".
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection)

				'Add the parameters to the select command.
				'Create a data adapter for the select command.
				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)

					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & 
                                           ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' This is the LIKE filter with strOrderBy appended after the WHERE, run on the caller's
	''' connection.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			'Build the select query.
			strSelect = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					  "FROM [Sex]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSelect = strSelect & " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' This must follow the WHERE. strOrderBy is inserted unchanged; Nothing or "" leaves
			' the rows unsorted.
			strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection)

				'Add the parameters to the select command.
				'Create a data adapter for the select command.
				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddRange(aspParams)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)

					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & 
                                           ex.Message, ex)
		End Try

	End Sub


	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldSexCode As String)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex] WHERE [fldSexCode] = @fldSexCode"

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection)

				'Add the parameters to the select command.
				'Create a data adapter for the select command.
				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Matches on the code and sorts by strOrderBy over the caller's connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldSexCode As String)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex] WHERE [fldSexCode] = @fldSexCode ORDER BY " & OrderByTerm(strOrderBy)

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection)

				'Add the parameters to the select command.
				'Create a data adapter for the select command.
				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' stTransaction must belong to scConnection. The select runs inside it, so rows written
	''' earlier in the same transaction are visible.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex]"

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Works like the transaction Fill, with strOrderBy appended unchanged. The transaction must
	''' belong to scConnection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try

			'Build the select query.
			Dim strSelect As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] " & _
					                  "FROM [Sex] ORDER BY " & OrderByTerm(strOrderBy)

			'Create the database command for the select operation.
			Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)

				'Associate the select command with the data adapter.
				'Fill the called data set.
				cmdCommand.CommandTimeout = 30

				Using adpAdapter As New SqlDataAdapter(cmdCommand)
					adpAdapter.Fill(dsDataSet, "Sex")
				End Using

			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSex.Fill: Error retrieving data from table ""Sex"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
