' Reads rows of the GoodsDespatchedDetails table into a table or data set object, with one shared
' function per combination of result type, filter style and sort. Every function follows the same
' path: build one SELECT text for the same six columns, optionally add a WHERE clause and an ORDER
' BY from OrderByTerm, open a connection from Connection.PcsConnectionString, fill the result
' through a SqlDataAdapter and close. The ParamArray overloads derive each WHERE column from a
' parameter's name, while the two-argument overloads filter on fldGoodsDespatchedID and
' fldProductCode together. Nothing is shared between calls apart from the connection string, and
' every failure except a thread abort surfaces as an ApplicationException wrapping the original
' error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails
#Region " Public Shared Class Methods "

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatchedDetails

		Try

			Dim strSql As String
			Dim aspParam As SqlParameter

			Dim strParams As New List(Of String)

			' The column list is repeated in every function of this class, so adding or renaming a
			' column means editing each SELECT text.
			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], " & _
			"[fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				' This check runs inside the Try, so the ApplicationException raised here is
				' caught by the general handler below and reaches the caller wrapped in a second
				' ApplicationException whose inner exception carries this message.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Trim("@"c) strips every leading and trailing '@', so "@fldGoodsDespatchedQty"
				' becomes "[fldGoodsDespatchedQty]". The name is placed inside brackets as text
				' rather than bound, so it has to be a real column of the table.
				strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)

			Next aspParam

			' Conditions are joined with AND, so a row must satisfy every supplied parameter; two
			' parameters give "WHERE [a] = @a AND [b] = @b".
			If strParams.Count > 0 Then
				strSql += " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			' strOrderBy is appended as SQL text, not passed as a parameter. It must be a complete
			' ORDER BY list such as "[fldProductCode], [fldGoodsDespatchedQty] DESC".
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)

			' The WHERE and ORDER BY text is complete before the command is created; the parameter
			' values are bound only afterwards, when they are added to the command.
			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					' 30 is a number of seconds; a query that runs longer fails, and that failure
					' is wrapped like any other error.
					cmdSQL.CommandTimeout = 30
					' The caller's own SqlParameter objects are added to this command's
					' collection. A SqlParameter can belong to only one SqlParameterCollection at
					' a time, so reusing the same instances in another command raises an error.
					cmdSQL.Parameters.AddRange(aspParams)

					Using daSql As New SqlDataAdapter(cmdSQL)

						' The result is assigned to the function name before Fill, so the function
						' returns the filled object when no exception occurs.
						GetDataTableSort = New clsDtGoodsDespatchedDetails
						daSql.Fill(GetDataTableSort)

					End Using

				End Using
				' Leaving the Using block would close the connection anyway; the explicit Close
				' only releases it before disposal.
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			' The same "GetDataTable" prefix appears in every table-returning function, so the
			' inner exception's stack trace is what identifies the failing overload.
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Same as the equality filter above, except that string-valued parameters are compared with
	''' LIKE, so the caller supplies any wildcards inside the value. No sort is applied.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatchedDetails

		Try

			Dim strSql As String
			Dim aspParam As SqlParameter

			Dim strParams As New List(Of String)

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], " & _
			"[fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The choice depends on the runtime type of Value: a String gives LIKE, while
				' numbers, dates, DBNull or Nothing give "=". TypeOf Nothing Is String is False,
				' so Nothing falls through to "=".
				If TypeOf aspParam.Value Is String Then
					' For example, a value of "AB%" on "@fldProductCode" matches every product
					' code starting with AB. A value without wildcards matches only that exact
					' text.
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If

			Next aspParam

			If strParams.Count > 0 Then
				strSql += " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddRange(aspParams)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataTableLike = New clsDtGoodsDespatchedDetails
						daSql.Fill(GetDataTableLike)

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Combines the LIKE-or-equals filter of GetDataTableLike with the ORDER BY of
	''' GetDataTableSort. The WHERE clause has to be appended before ORDER BY, so the order of the
	''' two string additions matters.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatchedDetails

		Try

			Dim strSql As String
			Dim aspParam As SqlParameter

			Dim strParams As New List(Of String)

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], " & _
			"[fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' As in GetDataTableLike, only String values get LIKE, so a numeric ID filter
				' still uses equality.
				If TypeOf aspParam.Value Is String Then
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If

			Next aspParam

			If strParams.Count > 0 Then
				strSql += " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			'sort order
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddRange(aspParams)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataTableLikeSort = New clsDtGoodsDespatchedDetails
						daSql.Fill(GetDataTableLikeSort)

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns the rows whose ID and product code both equal the arguments. Both conditions are
	''' always applied, so filtering on only one column requires the ParamArray overloads.
	''' </summary>
	Friend Shared Function GetDataTable( _
   		ByVal lngfldGoodsDespatchedID As Long, _
   		ByVal strfldProductCode As String) As clsDtGoodsDespatchedDetails

		Try

			Dim strSql As String

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] " & _
			 "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET value, so a Long is sent as
					' bigint.
					cmdSQL.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
					' If strfldProductCode is Nothing, the parameter has no value, so SqlClient
					' reports a missing parameter and the error is wrapped. A string is sent as
					' nvarchar, so an empty string matches only empty codes.
					cmdSQL.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataTable = New clsDtGoodsDespatchedDetails
						daSql.Fill(GetDataTable)

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Uses the same fixed two-column filter as GetDataTable, with OrderByTerm's result appended
	''' after the WHERE clause in a single expression.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
   		ByVal lngfldGoodsDespatchedID As Long, _
   		ByVal strfldProductCode As String) As clsDtGoodsDespatchedDetails

		Try

			Dim strSql As String

			' OrderByTerm is evaluated while the SQL text is built, before any connection is
			' opened, so an exception it throws is wrapped without ever touching the database.
			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] " & _
			 "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
					cmdSQL.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataTableSort = New clsDtGoodsDespatchedDetails
						daSql.Fill(GetDataTableSort)

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Loads every row of the table, unfiltered and unsorted, into a new data set object.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSet = New clsDsGoodsDespatchedDetails
						' The table name argument makes Fill load the rows into the data set table
						' called "GoodsDespatchedDetails", creating it if the data set has none by
						' that name.
						daSql.Fill(GetDataSet, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			' Data set functions share the "GetDataSet" message prefix, mirroring the
			' "GetDataTable" prefix used by the table functions.
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns every row in the order given by OrderByTerm(strOrderBy). No parameters are added
	''' because the text contains no placeholders.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]" & _
  					 " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSetSort = New clsDsGoodsDespatchedDetails
						daSql.Fill(GetDataSetSort, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' This is the data set counterpart of the ParamArray equality filter. With no parameters it
	''' returns the same rows as the parameterless GetDataSet.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String
			Dim aspParam As SqlParameter

			Dim strParams As New List(Of String)

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Every parameter becomes an equality test regardless of its value type, so a
				' String containing '%' is matched as literal text, not as a wildcard.
				strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)

			Next aspParam

			If strParams.Count > 0 Then
				strSql += " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddRange(aspParams)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSet = New clsDsGoodsDespatchedDetails
						daSql.Fill(GetDataSet, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' This is the data set form of the equality filter with sorting. The string is assembled as
	''' WHERE first, then ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String
			Dim aspParam As SqlParameter

			Dim strParams As New List(Of String)

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)

			Next aspParam

			If strParams.Count > 0 Then
				strSql += " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			' With an empty parameter list this line directly follows the FROM clause, giving a
			' sorted read of the whole table.
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddRange(aspParams)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSetSort = New clsDsGoodsDespatchedDetails
						daSql.Fill(GetDataSetSort, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' String values get LIKE and others get "=", exactly as in GetDataTableLike, but the rows are
	''' filled into a data set table named "GoodsDespatchedDetails".
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String
			Dim aspParam As SqlParameter

			Dim strParams As New List(Of String)

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Because the test is on the value's type, a product code passed as a String can
				' match patterns, while an ID passed as a Long always needs an exact match.
				If TypeOf aspParam.Value Is String Then
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If

			Next aspParam

			If strParams.Count > 0 Then
				strSql += " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddRange(aspParams)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSetLike = New clsDsGoodsDespatchedDetails
						daSql.Fill(GetDataSetLike, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Combines LIKE filtering with sorting into a data set. The built text ends with the ORDER BY
	''' term after any WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String
			Dim aspParam As SqlParameter

			Dim strParams As New List(Of String)

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' A LIKE pattern such as "%X" on "@fldProductCode" selects codes ending in X; a
				' non-string value on the same column would use "=" instead.
				If TypeOf aspParam.Value Is String Then
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					strParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If

			Next aspParam

			If strParams.Count > 0 Then
				strSql += " WHERE " & Join(strParams.ToArray, " AND ")
			End If

			'sort order
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddRange(aspParams)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSetLikeSort = New clsDsGoodsDespatchedDetails
						daSql.Fill(GetDataSetLikeSort, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns the rows matching both the ID and the product code, loaded into a new data set
	''' rather than a standalone table.
	''' </summary>
	Friend Shared Function GetDataSet( _
		ByVal lngfldGoodsDespatchedID As Long, _
		ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String

			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] " & _
			 "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
					cmdSQL.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSet = New clsDsGoodsDespatchedDetails
						' Only one table name is filled here, so the result holds the matching
						' rows in "GoodsDespatchedDetails".
						daSql.Fill(GetDataSet, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Uses the fixed ID and product code filter with a caller-chosen sort, filling a data set. It
	''' matches GetDataTableSort apart from the result type.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
		ByVal lngfldGoodsDespatchedID As Long, _
		ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails

		Try

			Dim strSql As String

			' The sort term is concatenated after the two placeholders; only the ID and product
			' code values are sent as parameters.
			strSql = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] " & _
			 "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode" & _
			" ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

				sqlConnection.Open()
				Using cmdSQL As New SqlCommand(strSql, sqlConnection)

					cmdSQL.CommandTimeout = 30
					cmdSQL.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
					cmdSQL.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

					Using daSql As New SqlDataAdapter(cmdSQL)

						GetDataSetSort = New clsDsGoodsDespatchedDetails
						daSql.Fill(GetDataSetSort, "GoodsDespatchedDetails")

					End Using

				End Using
				sqlConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			'Catch ThreadAbortException otherwise it is converted into an ApplicationException

			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

		End Try

	End Function

#End Region
End Class
