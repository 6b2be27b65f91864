Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Threading

Partial Friend NotInheritable Class clsDbKnockingBox

	'*******************************************************************************
	'
	' clsDbKnockingBox
	' A set of static methods to handle the interaction between the application
	' and the database table "KnockingBox".
	' All the methods in this class are static. This class cannot be inherited.
	'
	'*******************************************************************************
#Region "Methods to retrieve a single record from the database"

	''' <summary>
	''' Static method to get a single KnockingBox record from the database. Any parameter which is passed as an
	''' instance of SqlParameter will be considered for the filter (parameters will be combined with boolean AND)
	''' </summary>
	''' <param name="scConnection">Sql Connection to be used for the query. Caller has to open and close.</param>
	''' <param name="stTransaction">Transaction to be used with this group of operations</param>
	''' <param name="aspParams">Optional list of SqlParameters, which will be combined as a filter for the result.</param>
	''' <returns>DataSet (clsDsKnockingBox) filled with matching record from the database table</returns>
	''' <exception cref="System.ApplicationException"> Will be thrown for all errors during execution.</exception>
	'''
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox

		' This is assigned only after the query has run. Every failure path throws, so the value
		' returned is never Nothing; no matching rows gives an empty table.
		Dim dsDataSet As clsDsKnockingBox

		' Every row matching all filters is returned, not only one, and with no parameters the
		' whole table is loaded. stTransaction may be Nothing only when scConnection has no
		' pending local transaction; otherwise it must be that transaction or the command fails.
		' The caller's SqlParameter objects are attached to this command's collection, and a
		' SqlParameter can belong to only one collection, so pass new instances on each call.
		Try

			' Rows go into the table of this name. If the DataSet has no table so named, Fill
			' creates one.
			Const tabname As String = "KnockingBox"
			Dim strQuery As String
			'
			' Build the SQL query we'll be using.
			'
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			' The same 14 columns are listed in every query of this class, so a column added or
			' removed here must change in all of them. Fill matches result columns to the
			' DataSet's columns by name and adds any that are missing.
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				' A Nothing element in aspParams fails here with a NullReferenceException, which
				' is wrapped like any other error.
				If Not prm.ParameterName.StartsWith("@") Then
					' This exception is raised inside the Try, so the general Catch below wraps it
					' again. Callers receive an ApplicationException whose message starts
					' "clsDbKnockingBox.GetRecord: Error retrieving data", with this one as its
					' InnerException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' The column name is the parameter name with its '@' removed. For example,
				' "@fldKnockingBoxEarTag" gives "[fldKnockingBoxEarTag] = @fldKnockingBoxEarTag".
				' Trim removes every '@' at either end, not only the first.
				lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next
			' With no parameters, no WHERE is added. Two parameters give " WHERE
			' [fldKnockingBoxSex] = @fldKnockingBoxSex AND [fldKnockingBoxEarTag] =
			' @fldKnockingBoxEarTag".
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Create our SQL command object with the SQL query we'll be using.
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add any parameters as supplied in the call to this method.
				scCommand.Parameters.AddRange(aspParams)

				' Create the new adapter based around the query command we made above.
				Using daAdapter As New SqlDataAdapter(scCommand)

					' Create a new typed DataSet.
					dsDataSet = New clsDsKnockingBox

					' Load the data into the client's DataSet.
					daAdapter.Fill(dsDataSet, tabname)
				End Using
			End Using
		Catch ex As ThreadAbortException
			' The abort is rethrown unwrapped so callers see it as such. This clause must stay
			' ahead of the general Exception clause, which would otherwise catch it first.
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
						' Debug builds also put the stack trace into the message. Both builds keep
						' the original exception as InnerException.
						Throw New ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try
		'
		' Return the data to the caller.
		'
		Return (dsDataSet)

	End Function

	''' <summary>
	''' This works like GetRecord, except that a parameter whose Value is a String is compared with
	''' LIKE, so % and _ inside that value act as wildcards. The same rules apply for the
	''' transaction, the '@' prefix and fresh SqlParameter objects.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox

		Dim dsDataSet As clsDsKnockingBox

		Try

			Const tabname As String = "KnockingBox"
			Dim strQuery As String
			'
			' Build the SQL query we'll be using.
			'
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' Only a String value selects LIKE. DBNull, Nothing, numbers and dates keep =. A
				' string without % or _ still has to match the whole column value.
				If TypeOf prm.Value Is String Then
					lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
				Else
					lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Create our SQL command object with the SQL query we'll be using.
			Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)

				' Set command timeout.
				scCommand.CommandTimeout = 30

				' Add any parameters as supplied in the call to this method.
				scCommand.Parameters.AddRange(aspParams)

				' Create the new adapter based around the query command we made above.
				Using daAdapter As New SqlDataAdapter(scCommand)

					' Create a new typed DataSet.
					dsDataSet = New clsDsKnockingBox

					' Load the data into the client's DataSet.
					daAdapter.Fill(dsDataSet, tabname)
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
						Throw New ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try
		'
		' Return the data to the caller.
		'
		Return (dsDataSet)

	End Function

#End Region

#Region "Simpler methods to return recordsets to the caller"

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes)
	''' the table to its natural key values
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	'''
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		' This opens its own connection, so the read runs outside any transaction the caller
		' holds. Rows are added to dsDataSet; without a primary key on the table, calling this
		' twice on the same DataSet duplicates every row. A call as Fill(dsDataSet) binds here
		' rather than to the ParamArray overload.
		Try

			' Build the SQL query that you'll be using.
			Dim sqlstr As String = "SELECT " &
																  "[fldKnockingBoxID], " &
																  "[fldKnockingBoxRFID], " &
																  "[fldKnockingBoxSex], " &
																  "[fldKnockingBoxDentition], " &
																  "[fldKnockingBoxEarTag], " &
																  "[fldKnockingBoxNotes], " &
																  "[fldKnockingBoxProcessed], " &
																  "[fldNLISException], " &
																  "[fldNLISTestingAction], " &
																  "[fldNLISTestingInstructions], " &
																  "[fldKnockingBoxDateTime], " &
																  "[fldKnockingBoxLiveWgt], " &
																  "[RFIDRightHook], " &
																  "[RFIDLeftHook] " &
														 "FROM [KnockingBox]"
			' The connection is disposed at End Using even when Fill throws, so it is released
			' before the error is wrapped.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				' Each execution is limited to 30 seconds. A longer read raises a SqlException,
				' which the Catch wraps.
				Using scCommand As New SqlCommand(sqlstr, scConnection)
					'
					' Set command timeout.
					'
					scCommand.CommandTimeout = 30
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes) the table
	''' to its natural key values, and allows you to specify a sort order
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="strOrderBy">SQL Order By clause, NOT including the words "Order By". e.g.: "LastName, FirstName"</param>
	'''
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		' strOrderBy is appended as SQL text after ORDER BY, so it must be a column list valid for
		' KnockingBox, for example "fldKnockingBoxDateTime DESC".
		Try

			' Build the SQL query that you'll be using.
			Dim sqlstr As String = "SELECT " &
																  "[fldKnockingBoxID], " &
																  "[fldKnockingBoxRFID], " &
																  "[fldKnockingBoxSex], " &
																  "[fldKnockingBoxDentition], " &
																  "[fldKnockingBoxEarTag], " &
																  "[fldKnockingBoxNotes], " &
																  "[fldKnockingBoxProcessed], " &
																  "[fldNLISException], " &
																  "[fldNLISTestingAction], " &
																  "[fldNLISTestingInstructions], " &
																  "[fldKnockingBoxDateTime], " &
																  "[fldKnockingBoxLiveWgt], " &
																  "[RFIDRightHook], " &
																  "[RFIDLeftHook] " &
														 "FROM [KnockingBox] ORDER BY " & OrderByTerm(strOrderBy)
			' The connection is opened and disposed here, so no caller transaction applies.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				Using scCommand As New SqlCommand(sqlstr, scConnection)
					'
					' Set command timeout.
					'
					scCommand.CommandTimeout = 30
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes)
	''' the table to its natural key values
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="aspParams">Optional list of parameters which will be combined using boolean AND</param>
	'''
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' The filter is built as in GetRecord, but on a connection of its own with no transaction.
		' An empty aspParams loads the whole table.
		Try

			' Build the SQL query that you'll be using.
			Dim strQuery As String
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' This connection lives only for this call, so the parameters need not match any
			' caller's transaction.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				' The caller's SqlParameter objects join this command's collection. Each can
				' belong to only one collection, so the same instances cannot be passed to a
				' second call.
				Using scCommand As New SqlCommand(strQuery, scConnection)
					'
					' Set command timeout.
					scCommand.CommandTimeout = 30
					'
					' Add parameters as requested by caller.
					scCommand.Parameters.AddRange(aspParams)
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes) the table
	''' to its natural key values, and allows you to specify a sort order
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="strOrderBy">SQL Order By clause, NOT including the words "Order By". e.g.: "LastName, FirstName"</param>
	''' <param name="aspParams">Optional list of parameters which will be combined using boolean AND</param>
	'''
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		' The clauses are built in a fixed order: SELECT, then an optional WHERE, then ORDER BY,
		' as SQL requires. strOrderBy follows the rules given for FillSort without a filter.
		Try

			' Build the SQL query that you'll be using.
			Dim strQuery As String
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next
			' The WHERE has to be appended before the ORDER BY added next. Reversing the two makes
			' the statement invalid.
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'
			' Add our ORDER BY statement, which was passed in from the caller.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				Using scCommand As New SqlCommand(strQuery, scConnection)
					'
					' Set command timeout.
					scCommand.CommandTimeout = 30
					'
					' Add parameters as requested by caller.
					scCommand.Parameters.AddRange(aspParams)
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes)
	''' the table to its natural key values, allowing string values to be matched
	''' with a LIKE statement and wildcards.
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="aspParams">Optional list of parameters which will be combined using boolean AND</param>
	'''
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' String values are matched with LIKE and all other values with =, as in GetRecordLike.
		' The command runs on a connection of its own.
		Try

			' Build the SQL query that you'll be using.
			Dim strQuery As String
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' A String value with wildcards can match many rows, and all of them are loaded.
				If TypeOf prm.Value Is String Then
					lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
				Else
					lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				Using scCommand As New SqlCommand(strQuery, scConnection)
					'
					' Set command timeout.
					scCommand.CommandTimeout = 30
					'
					' Add parameters as requested by caller.
					scCommand.Parameters.AddRange(aspParams)
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes) the table
	''' to its natural key values, allowing string values to be matched with a LIKE statement and wildcards.
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="strOrderBy">SQL Order By clause, NOT including the words "Order By". e.g.: "LastName, FirstName"</param>
	''' <param name="aspParams">Optional list of parameters which will be combined using boolean AND</param>
	'''
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		' This combines FillLike's filter with an ORDER BY. The WHERE must come before strOrderBy
		' is appended.
		Try

			' Build the SQL query that you'll be using.
			Dim strQuery As String
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				' Only a String value selects LIKE; every other value keeps an exact comparison.
				If TypeOf prm.Value Is String Then
					lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] LIKE " & prm.ParameterName)
				Else
					lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'
			' Add our ORDER BY statement, which was passed in from the caller.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				Using scCommand As New SqlCommand(strQuery, scConnection)
					'
					' Set command timeout.
					scCommand.CommandTimeout = 30
					'
					' Add parameters as requested by caller.
					scCommand.Parameters.AddRange(aspParams)
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes)
	''' the table to its natural key values
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="lngfldKnockingBoxID">Value for column fldKnockingBoxID to be used for filtering</param>
	'''
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldKnockingBoxID As Long)

		' This filters on fldKnockingBoxID alone. An ID with no row gives an empty table, not an
		' error.
		Try

			' Build the SQL query that you'll be using.
			Dim sqlstr As String = "SELECT " &
																  "[fldKnockingBoxID], " &
																  "[fldKnockingBoxRFID], " &
																  "[fldKnockingBoxSex], " &
																  "[fldKnockingBoxDentition], " &
																  "[fldKnockingBoxEarTag], " &
																  "[fldKnockingBoxNotes], " &
																  "[fldKnockingBoxProcessed], " &
																  "[fldNLISException], " &
																  "[fldNLISTestingAction], " &
																  "[fldNLISTestingInstructions], " &
																  "[fldKnockingBoxDateTime], " &
																  "[fldKnockingBoxLiveWgt], " &
																  "[RFIDRightHook], " &
																  "[RFIDLeftHook] " &
														 "FROM [KnockingBox] " &
														 "WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				Using scCommand As New SqlCommand(sqlstr, scConnection)
					'
					' Set command timeout.
					scCommand.CommandTimeout = 30
					'
					' Add parameters as requested by caller.
					scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes) the table
	''' to its natural key values, and allows you to specify a sort order
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="strOrderBy">SQL Order By clause, NOT including the words "Order By". e.g.: "LastName, FirstName"</param>
	''' <param name="lngfldKnockingBoxID">Value for column fldKnockingBoxID to be used for filtering</param>
	'''
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldKnockingBoxID As Long)

		' This filters on fldKnockingBoxID and then sorts by strOrderBy.
		Try

			' Build the SQL query that you'll be using.
			Dim sqlstr As String = "SELECT " &
																  "[fldKnockingBoxID], " &
																  "[fldKnockingBoxRFID], " &
																  "[fldKnockingBoxSex], " &
																  "[fldKnockingBoxDentition], " &
																  "[fldKnockingBoxEarTag], " &
																  "[fldKnockingBoxNotes], " &
																  "[fldKnockingBoxProcessed], " &
																  "[fldNLISException], " &
																  "[fldNLISTestingAction], " &
																  "[fldNLISTestingInstructions], " &
																  "[fldKnockingBoxDateTime], " &
																  "[fldKnockingBoxLiveWgt], " &
																  "[RFIDRightHook], " &
																  "[RFIDLeftHook] " &
														 "FROM [KnockingBox] " &
														 "WHERE [fldKnockingBoxID] = @fldKnockingBoxID ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Set up the DB Connection based on the Connection String in modGlobals.
				scConnection.Open()
				Using scCommand As New SqlCommand(sqlstr, scConnection)
					'
					' Set command timeout.
					scCommand.CommandTimeout = 30
					'
					' Add parameters as requested by caller.
					scCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
					'
					' Create the new DB adapter
					Using daAdapter As New SqlDataAdapter(scCommand)
						'
						' Load the data into the client's DataSet.
						daAdapter.Fill(dsDataSet, "KnockingBox")
					End Using
				End Using
				'
				' Clean up
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

#End Region

#Region "Method to retrieve a record from the database using a DataSet created by the caller."

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes)
	''' the table to its natural key values
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="scConnection">An already open SqlConnection to the database.</param>
	'''
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		' scConnection is neither opened nor closed here. If it is closed, SqlDataAdapter.Fill
		' opens it for the read and closes it again; if it is open, it stays open. No transaction
		' is attached, so this fails when scConnection has a pending local transaction.
		Try

			' Build the SQL query that you'll be using.
			Dim sqlstr As String = "SELECT " &
																  "[fldKnockingBoxID], " &
																  "[fldKnockingBoxRFID], " &
																  "[fldKnockingBoxSex], " &
																  "[fldKnockingBoxDentition], " &
																  "[fldKnockingBoxEarTag], " &
																  "[fldKnockingBoxNotes], " &
																  "[fldKnockingBoxProcessed], " &
																  "[fldNLISException], " &
																  "[fldNLISTestingAction], " &
																  "[fldNLISTestingInstructions], " &
																  "[fldKnockingBoxDateTime], " &
																  "[fldKnockingBoxLiveWgt], " &
																  "[RFIDRightHook], " &
																  "[RFIDLeftHook] " &
														 "FROM [KnockingBox]"
			' Only the command and adapter are disposed here. The caller's connection is left in
			' the state it was passed in.
			Using scCommand As New SqlCommand(sqlstr, scConnection)
				'
				' Set command timeout.
				'
				scCommand.CommandTimeout = 30
				'
				' Create the new DB adapter
				Using daAdapter As New SqlDataAdapter(scCommand)
					'
					' Load the data into the client's DataSet.
					daAdapter.Fill(dsDataSet, "KnockingBox")
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes) the table
	''' to its natural key values, and allows you to specify a sort order
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="strOrderBy">SQL Order By clause, NOT including the words "Order By". e.g.: "LastName, FirstName"</param>
	''' <param name="scConnection">An already open SqlConnection to the database.</param>
	'''
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		' strOrderBy is appended as SQL text, as in the FillSort overloads above. scConnection is
		' used as passed and is not closed here.
		Try

			' Build the SQL query that you'll be using.
			Dim sqlstr As String = "SELECT " &
																  "[fldKnockingBoxID], " &
																  "[fldKnockingBoxRFID], " &
																  "[fldKnockingBoxSex], " &
																  "[fldKnockingBoxDentition], " &
																  "[fldKnockingBoxEarTag], " &
																  "[fldKnockingBoxNotes], " &
																  "[fldKnockingBoxProcessed], " &
																  "[fldNLISException], " &
																  "[fldNLISTestingAction], " &
																  "[fldNLISTestingInstructions], " &
																  "[fldKnockingBoxDateTime], " &
																  "[fldKnockingBoxLiveWgt], " &
																  "[RFIDRightHook], " &
																  "[RFIDLeftHook] " &
														 "FROM [KnockingBox] ORDER BY " & OrderByTerm(strOrderBy)
			' No transaction is attached, so this fails if scConnection has a pending local
			' transaction.
			Using scCommand As New SqlCommand(sqlstr, scConnection)
				'
				' Set command timeout.
				'
				scCommand.CommandTimeout = 30
				'
				' Create the new DB adapter
				Using daAdapter As New SqlDataAdapter(scCommand)
					'
					' Load the data into the client's DataSet.
					daAdapter.Fill(dsDataSet, "KnockingBox")
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes)
	''' the table to its natural key values
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="scConnection">An already open SqlConnection to the database.</param>
	''' <param name="aspParams">Optional list of parameters which will be combined using boolean AND</param>
	'''
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' scConnection is used as passed, with the filter built as in GetRecord. No transaction is
		' attached, so a pending local transaction on scConnection makes the read fail; GetRecord
		' takes one.
		Try

			' Build the SQL query that you'll be using.
			Dim strQuery As String
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Only the command and adapter are disposed; scConnection stays in the state it was
			' passed in.
			Using scCommand As New SqlCommand(strQuery, scConnection)
				'
				' Set command timeout.
				scCommand.CommandTimeout = 30
				'
				' Add parameters as requested by caller.
				scCommand.Parameters.AddRange(aspParams)
				'
				' Create the new DB adapter
				Using daAdapter As New SqlDataAdapter(scCommand)
					'
					' Load the data into the client's DataSet.
					daAdapter.Fill(dsDataSet, "KnockingBox")
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

	''' <summary>
	''' Fill one DataSet from a SELECT statement, which flattens (denormalizes) the table
	''' to its natural key values, and allows you to specify a sort order
	''' </summary>
	''' <param name="dsDataSet">DataSet to be filled. Can have a schema or be empty.</param>
	''' <param name="scConnection">An already open SqlConnection to the database.</param>
	''' <param name="strOrderBy">SQL Order By clause, NOT including the words "Order By". e.g.: "LastName, FirstName"</param>
	''' <param name="aspParams">Optional list of parameters which will be combined using boolean AND</param>
	'''
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		' The filter comes first and strOrderBy is appended after it. scConnection is used as
		' passed and is left open or closed as it was.
		Try

			' Build the SQL query that you'll be using.
			Dim strQuery As String
			Dim lstWhere As New List(Of String)
			Dim prm As SqlParameter
			strQuery = "SELECT " &
								 "[fldKnockingBoxID], " &
								 "[fldKnockingBoxRFID], " &
								 "[fldKnockingBoxSex], " &
								 "[fldKnockingBoxDentition], " &
								 "[fldKnockingBoxEarTag], " &
								 "[fldKnockingBoxNotes], " &
								 "[fldKnockingBoxProcessed], " &
								 "[fldNLISException], " &
								 "[fldNLISTestingAction], " &
								 "[fldNLISTestingInstructions], " &
								 "[fldKnockingBoxDateTime], " &
								 "[fldKnockingBoxLiveWgt], " &
								 "[RFIDRightHook], " &
								 "[RFIDLeftHook] " &
					 "FROM [KnockingBox]"
			' Check for a filter and add parameters as requested.
			' Any parameter which was passed into the method within an array of parameters
			' will be considered for a match in the database. Note thet the following code is
			' expecting each parameter name to exactly and uniquely match the corresponding
			' column names.
			For Each prm In aspParams
				If Not prm.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prm.ParameterName)
				End If
				lstWhere.Add("[" & prm.ParameterName.Trim("@"c) & "] = " & prm.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strQuery &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			'
			' Add our ORDER BY statement, which was passed in from the caller.
			strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

			' No transaction is attached. The caller's SqlParameter objects stay tied to this
			' command's collection after the call.
			Using scCommand As New SqlCommand(strQuery, scConnection)
				'
				' Set command timeout.
				scCommand.CommandTimeout = 30
				'
				' Add parameters as requested by caller.
				scCommand.Parameters.AddRange(aspParams)
				'
				' Create the new DB adapter
				Using daAdapter As New SqlDataAdapter(scCommand)
					'
					' Load the data into the client's DataSet.
					daAdapter.Fill(dsDataSet, "KnockingBox")
				End Using
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
#If CONFIG = "Debug" Then
										Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.StackTrace & ", " & ex.Message, ex)
#Else
			Throw New ApplicationException("clsDbKnockingBox.Fill: Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
#End If
		End Try

	End Sub

#End Region

End Class
