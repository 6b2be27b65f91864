Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKnockingBox

#Region "Public Methods - Fetch Single Tables"

	''' <summary>
	''' Retrieves a table of data from the KnockingBox database 
	''' table, based on the specified parameters.
	''' </summary>
	''' <param name="strOrderBy">Field name(s) to order the results by.</param>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="aspParams">Parameters to filter the data by.</param>
	''' <returns>clsDtKnockingBox containing the retrieved data.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
			, ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal ParamArray aspParams As SqlParameter()) As clsDtKnockingBox

		' Any failure below, including the missing '@' check, reaches the caller as an
		' ApplicationException whose message begins "clsDbKnockingBox.GetDataTable:". The original
		' exception is kept as InnerException.
		Try

			Dim strSQL As String
			Dim asWhere As New List(Of String)

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"
			' Each parameter becomes one equality condition on the column of the same name.
			' Calling with no arguments gives an empty array, not Nothing, so the loop simply does
			' not run.
			For Each spParam As SqlParameter In aspParams
				' Without the leading '@', the right-hand side of the condition would be read as a
				' column name rather than as a parameter placeholder.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				' Trim strips '@' from both ends, so "@fldKnockingBoxSex" yields
				' "[fldKnockingBoxSex] = @fldKnockingBoxSex". The text after '@' must exactly
				' match a KnockingBox column, or the query fails when it runs.
				asWhere.Add("[" & spParam.ParameterName.Trim( _
						New Char(0) {"@"c}) _
						& "] = " & spParam.ParameterName)
			Next
			' With no parameters the WHERE clause is omitted and every row is returned. Several
			' conditions are joined with AND, so a row must satisfy all of them.
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
            ' strOrderBy is inserted as raw SQL text, not as a parameter, so it must be a valid
            ' ORDER BY list such as "[fldKnockingBoxDateTime] DESC".
            strSQL = strSQL & " ORDER BY " + OrderByTerm(strOrderBy)

            ' stTransaction may be Nothing. If the connection has a pending local transaction,
            ' though, SqlClient requires the command to carry it; otherwise Fill fails with
            ' InvalidOperationException.
            Using scmCommand As New SqlCommand(strSQL _
					, scConnection, stTransaction)
				' Thirty seconds is also the SqlCommand default. A timeout surfaces as a
				' SqlException, which is wrapped by the catch below.
				scmCommand.CommandTimeout = 30

				' AddRange attaches the caller's own SqlParameter objects. An object already held
				' by another command's collection is rejected, so each call needs its own
				' parameter instances.
				scmCommand.Parameters.AddRange(aspParams)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dtData As New clsDtKnockingBox()
					' Fill opens the connection if it is closed and closes it again, and leaves an
					' open connection open. Rows map to clsDtKnockingBox columns by name, so the
					' SELECT list and the typed table's columns must agree.
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unwrapped so that outer handlers see the abort with
			' its own type instead of as an ApplicationException.
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataTable: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a table of data from the KnockingBox database 
	''' table, based on the specified parameters.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="aspParams">Parameters to filter the data by.</param>
	''' <returns>clsDtKnockingBox containing the retrieved data.</returns>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal ParamArray aspParams As SqlParameter()) As clsDtKnockingBox
		' No ORDER BY is added here, so row order is whatever SQL Server returns and may differ
		' between calls.
		Try

			Dim strSQL As String
			Dim asWhere As New List(Of String)

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				' Only String values use LIKE, and the caller supplies any wildcards. "AB%"
				' matches values starting with "AB", while a string without % or _ behaves like
				' equality. Example: "@fldKnockingBoxEarTag" = "AB%" and
				' "@fldKnockingBoxProcessed" = False give "WHERE [fldKnockingBoxEarTag] LIKE
				' @fldKnockingBoxEarTag AND [fldKnockingBoxProcessed] = @fldKnockingBoxProcessed".
				If TypeOf (spParam.Value) Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values, including DBNull.Value, use "=". A comparison with NULL
					' matches no rows under ANSI_NULLS, so this cannot select rows where the
					' column is null.
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL _
					, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.AddRange(aspParams)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dtData As New clsDtKnockingBox()
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataTable: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Retrieves a table of data from the KnockingBox database 
	''' table, based on the specified parameters.
	''' </summary>
	''' <param name="strOrderBy">Field name(s) to order the results by.</param>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="aspParams">Parameters to filter the data by.</param>
	''' <returns>clsDtKnockingBox containing the retrieved data.</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
			, ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal ParamArray aspParams As SqlParameter()) As clsDtKnockingBox
		' Filtering follows the same rules as GetDataTableLike: String values use LIKE, all other
		' values use equality, and all conditions are joined with AND.
		Try

			Dim strSQL As String
			Dim asWhere As New List(Of String)

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
			strSQL = strSQL & " ORDER BY " + OrderByTerm(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL _
					, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.AddRange(aspParams)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dtData As New clsDtKnockingBox()
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataTable: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try
	End Function

	''' <summary>
	''' Retrieves a table of data from the KnockingBox database 
	''' table, based on the specified parameters.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="lngfldKnockingBoxID">Search parameter for column "fldKnockingBoxID".</param>
	''' <returns>clsDtKnockingBox containing the retrieved data.</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal lngfldKnockingBoxID As Long) As clsDtKnockingBox
		Try

			' At most the rows carrying this ID are returned. An unknown ID yields an empty table,
			' not an exception. AddWithValue infers BigInt from the Long argument.
			Dim strSQL As String

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox] " & _
					"WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

			' Create the command.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' Add parameters.
				scmCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dtData As New clsDtKnockingBox()
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataTable: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try


	End Function

	''' <summary>
	''' Retrieves a table of data from the KnockingBox database 
	''' table, based on the specified parameters.
	''' </summary>
	''' <param name="strOrderBy">Field name(s) to order the results by.</param>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="lngfldKnockingBoxID">Search parameter for column "fldKnockingBoxID".</param>
	''' <returns>clsDtKnockingBox containing the retrieved data.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
			, ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal lngfldKnockingBoxID As Long) As clsDtKnockingBox
		' Because the WHERE clause restricts the result to one ID value, the ORDER BY only orders
		' rows that share that ID.
		Try

			Dim strSQL As String

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox] " & _
					"WHERE [fldKnockingBoxID] = @fldKnockingBoxID ORDER BY " + OrderByTerm(strOrderBy)

			' Create the command.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' Add parameters.
				scmCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dtData As New clsDtKnockingBox()
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataTable: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try


	End Function

	''' <summary>
	''' Retrieves a DataSet containing all the data from the KnockingBox database table.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection to the KnockingBox database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <returns>DataSet containing all the data from the database 
	'''   table.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction) As clsDsKnockingBox

		' Returns every row of KnockingBox with no filter and no defined order.
		Try

			Dim strSQL As String

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"

			' Create the command.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					' The source table name "KnockingBox" routes the rows into the typed dataset's
					' table of that name. Any other name would make Fill add a separate untyped
					' table and leave the typed one empty.
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbKnockingBox.GetDataSet: " & _
					"Error retrieving data from table ""KnockingBox"": " & _
					ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a DataSet containing all the data from the KnockingBox database table.
	''' </summary>
	''' <param name="strOrderBy">Field name(s) to order the results by.</param>
	''' <param name="scConnection">Open SqlConnection to the KnockingBox database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <returns>DataSet containing all the data from the database 
	'''   table.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
			, ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction) As clsDsKnockingBox

		' Returns every row, ordered by strOrderBy. That text is inserted unchanged into the SQL;
		' an empty one leaves the rows unsorted.
		Try

			Dim strSQL As String

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]" & _
					" ORDER BY " + OrderByTerm(strOrderBy)

			' Create the command.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' As in GetDataSet, every failure, including an invalid sort list, comes back wrapped
			' with the "clsDbKnockingBox.GetDataSet:" prefix.
			Throw New ApplicationException("clsDbKnockingBox.GetDataSet: " & _
					"Error retrieving data from table ""KnockingBox"": " & _
					ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a DataSet containing data from the KnockingBox database table, 
	'''   based on the specified parameters.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="aspParams">Parameters to filter the data by.</param>
	''' <returns>DataSet containing filtered data from the database table.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
		' Uses the same filter rules as GetDataTableSort, equality only. The one difference is
		' that results go into the "KnockingBox" table of a clsDsKnockingBox.
		Try

			Dim strSQL As String
			Dim asWhere As New List(Of String)

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"
			' Parameter names must start with '@' and must name KnockingBox columns. The name
			' without '@' is used as the column, so "@fldKnockingBoxID" filters
			' [fldKnockingBoxID].
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim( _
						New Char(0) {"@"c}) _
						& "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL _
					, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' The parameter objects become owned by this command's collection, so the same
				' instances cannot be passed to a later call.
				scmCommand.Parameters.AddRange(aspParams)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataSet: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a DataSet containing data from the KnockingBox database table, 
	'''   based on the specified parameters.
	''' </summary>
	''' <param name="strOrderBy">Field name(s) to order the results by.</param>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="aspParams">Parameters to filter the data by.</param>
	''' <returns>DataSet containing filtered data from the database table.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
			, ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
		' Combines equality filtering with a caller-supplied sort. With no parameters this returns
		' the whole table in strOrderBy order.
		Try

			Dim strSQL As String
			Dim asWhere As New List(Of String)

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				asWhere.Add("[" & spParam.ParameterName.Trim( _
						New Char(0) {"@"c}) _
						& "] = " & spParam.ParameterName)
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
			strSQL = strSQL & " ORDER BY " + OrderByTerm(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL _
					, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.AddRange(aspParams)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataSet: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a DataSet containing data from the KnockingBox database table, 
	'''   based on the specified parameters.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="aspParams">Parameters to filter the data by.</param>
	''' <returns>DataSet containing filtered data from the database table.</returns>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
		' String values are matched with LIKE and all other values with "=", and the conditions
		' are joined with AND. Wildcards must already be in the string values.
		Try

			Dim strSQL As String
			Dim asWhere As New List(Of String)

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				' Only the runtime type of Value decides between LIKE and "=". A number passed as
				' a String still gets LIKE, which SQL Server then resolves with an implicit
				' conversion.
				If TypeOf (spParam.Value) Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlCommand(strSQL _
					, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.AddRange(aspParams)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataSet: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a DataSet containing data from the KnockingBox database table, 
	'''   based on the specified parameters.
	''' </summary>
	''' <param name="strOrderBy">Field name(s) to order the results by.</param>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="aspParams">Parameters to filter the data by.</param>
	''' <returns>DataSet containing filtered data from the database table.</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String _
			, ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal ParamArray aspParams() As SqlParameter) As clsDsKnockingBox
		' Same filtering as GetDataSetLike, followed by the raw strOrderBy sort.
		Try

			Dim strSQL As String
			Dim asWhere As New List(Of String)

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
							spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] LIKE " & spParam.ParameterName)
				Else
					asWhere.Add("[" & spParam.ParameterName.Trim( _
							New Char(0) {"@"c}) _
							& "] = " & spParam.ParameterName)
				End If
			Next
			If asWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
			End If
			' The ORDER BY comes after the WHERE clause, as SQL requires. Moving it before the
			' conditions would make the statement invalid.
			strSQL = strSQL & " ORDER BY " + OrderByTerm(strOrderBy)

			Using scmCommand As New SqlCommand(strSQL _
					, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.AddRange(aspParams)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataSet: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a DataSet containing data from the KnockingBox database 
	'''   table, based on the specified parameters.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="lngfldKnockingBoxID">Search parameter for column "fldKnockingBoxID".</param>
	''' <returns>DataSet containing filtered data from the database table.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
		' Fills the typed dataset with at most the rows matching this ID. An unknown ID leaves the
		' "KnockingBox" table empty.
		Try

			Dim strSQL As String

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox] " & _
					"WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

			' Create the command.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' Add parameters.
				scmCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetDataSet: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a DataSet containing data from the KnockingBox database 
	'''   table, based on the specified parameters.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection to the database.</param>
	''' <param name="stTransaction">SqlTransaction to the database (optionally null).</param>
	''' <param name="lngfldKnockingBoxID">Search parameter for column "fldKnockingBoxID".</param>
	''' <returns>DataSet containing filtered data from the database table.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection _
			, ByVal stTransaction As SqlTransaction _
			, ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
		' Same query and result as GetDataSet by ID; only the error message prefix,
		' "clsDbKnockingBox.GetRecord:", differs. An unknown ID returns a dataset with an empty
		' "KnockingBox" table, not Nothing.
		Try

			Dim strSQL As String

			' Build the SQL statement and credentials text, if necessary.
			strSQL = _
					"SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] " & _
					"FROM [KnockingBox] " & _
					"WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

			' Create the command.
			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' Add parameters.
				scmCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)

				' Create the data adapter and data set. Fill the dataset with 
				'   the requested data.
				Using sdaAdapter As New SqlDataAdapter(scmCommand)
					Dim dsData As New clsDsKnockingBox()
					sdaAdapter.Fill(dsData, "KnockingBox")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException( _
					"clsDbKnockingBox.GetRecord: " & _
					"Error retrieving data from table ""KnockingBox""" & _
					": " & ex.Message, ex)

		End Try

	End Function

#End Region

End Class
