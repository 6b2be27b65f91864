Imports System.data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPalletLocation

	''' <summary>
	''' Each comma-separated part of a sort clause must match this whole pattern. A part is an
	''' optional PalletLocation prefix, one of the three table columns, and an optional ASC or DESC,
	''' with brackets optional and case ignored. For example,
	''' "[PalletLocation].[fldPalletLocationID] desc" matches. "fldPalletLocationID + 1" and "ORDER
	''' BY fldPalletLocationID" do not.
	''' </summary>
	Private Shared ReadOnly rxOrderByPart As New Regex( _
		"^(\[?PalletLocation\]?\.)?\[?(fldPalletLocationID|fldPalletLocationDescription|fldPalletLocationActive)\]?(\s+(ASC|DESC))?$", _
		RegexOptions.IgnoreCase)

	''' <summary>
	''' Checks that the order-by clause only names columns of the table, each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' A null sort clause is rejected here with the sort-order message. Without this check,
		' Split would fail with a NullReferenceException instead.
		If strOrderBy Is Nothing Then
			Throw New ApplicationException("Invalid sort order.")
		End If

		' Splitting on commas turns an empty string or a trailing comma into an empty part, and
		' the pattern rejects it. An empty sort clause therefore throws instead of leaving "ORDER
		' BY" with nothing after it.
		For Each strPart As String In strOrderBy.Split(","c)
			' Each part is trimmed before matching, so "fldPalletLocationID ,
			' fldPalletLocationDescription DESC" passes. The untrimmed original is still what goes
			' into the SQL.
			If Not rxOrderByPart.IsMatch(strPart.Trim()) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next

		' The input is returned unchanged rather than rebuilt, so the SQL gets the text exactly as
		' the caller wrote it. A part that fails the pattern throws before any SQL is built or
		' sent.
		Return strOrderBy
	End Function

	''' <summary>
	''' Fills the table with records from the database. Records are taken from the table according to the specified sort order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
	''' <param name="lngfldPalletLocationID">Value identifying the record.</param>
	''' <remarks>This overload opens its own connection.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
				                 ByVal strOrderBy As String, _
				                 ByVal lngfldPalletLocationID As Long)
		Try

			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation] " & _
	"WHERE [fldPalletLocationID] = @fldPalletLocationID " & _
	"ORDER BY " & CheckOrderBy(strOrderBy)

			' This overload opens and closes its own connection. Its read therefore does not take
			' part in any transaction the caller holds on another connection.
			Using cnMain As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				cnMain.Open()

				Using cmdMain As SqlCommand = New SqlCommand(strSql, cnMain)
					' The timeout is in seconds. A query that runs longer raises a SqlException,
					' which is wrapped below.
					cmdMain.CommandTimeout = 30
					' AddWithValue with a Long sends the id as a bigint parameter, so the value is
					' never placed in the SQL text.
					cmdMain.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

					Using adpMain As New SqlDataAdapter(cmdMain)

						' Fill adds the rows to the dataset table named "PalletLocation", creating
						' it if absent. Rows already there are not cleared first, so repeated
						' calls add to them unless the table has a primary key to match rows on.
						adpMain.Fill(dsDataSet, "PalletLocation")
					End Using
				End Using

				cnMain.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as is, so it is not wrapped in an
			' ApplicationException like other errors.
			Throw

		Catch exc As Exception

			' Every failure inside the Try reaches the caller as an ApplicationException, with the
			' original error as InnerException. An invalid sort clause is wrapped the same way.
			' The message prefix reads "Fill" in every read method, including the sort and Like
			' variants.
			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try
	End Sub

	''' <summary>
	''' Fills the dataset with all the records in the table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		                   ByVal scConnection As SqlConnection)

		Try


			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"


			' The connection belongs to the caller and is not disposed here; only the command and
			' adapter are disposed.
			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the table with records from the database. Records are taken from the table according to the specified sort order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
				      ByVal strOrderBy As String, _
				       ByVal scConnection As SqlConnection)

		Try

			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation] " & _
	"ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub


    ''' <summary>
    ''' Fills the dataset with all the records in the table based on your parameters.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
    ''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
						   ByVal scConnection As SqlConnection, _
						   ByVal ParamArray aspParams() As SqlParameter)


        Try


			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				' The leading '@' is required because one name serves twice: as the placeholder in
				' the SQL and, once trimmed, as the column name.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The column name is the parameter name with the '@' trimmed. For example,
				' "@fldPalletLocationActive" produces "[fldPalletLocationActive] =
				' @fldPalletLocationActive". Parameter names must therefore be column names of
				' PalletLocation, or the server rejects the query. Conditions are joined with AND.
				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
					"] = " & aspParam.ParameterName)

			Next

			' With no parameters, no WHERE clause is added and every row of the table is loaded.
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				' The parameters are attached only after the SQL text is built, so each
				' placeholder written above has a matching parameter. AddRange rejects a parameter
				' that is still held by another SqlParameterCollection.
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub


	''' <summary>
    ''' Fills the dataset with all the records in the table based on your parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
    ''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
				       ByVal strOrderBy As String, _
					   ByVal scConnection As SqlConnection, _
					   ByVal ParamArray aspParams() As SqlParameter)


       Try

			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
					"] = " & aspParam.ParameterName)

			Next

			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' ORDER BY has to follow the WHERE clause, so it is appended only after the filter
			' conditions. A parameter name without '@' is therefore reported before the sort
			' clause is checked.
			strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the dataset with records from the table based on your parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
						   ByVal scConnection As SqlConnection, _
						   ByVal ParamArray aspParams() As SqlParameter)

        Try

			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
	Dim strSql As String = "SELECT " & _
	"[fldPalletLocationID], " & _
	"[fldPalletLocationDescription], " & _
	"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Only values of type String are compared with LIKE, and every other value uses
				' '='. No wildcards are added, so the caller puts % or _ into the value. For
				' example, "Rack%" finds descriptions starting with Rack, while "Rack" alone acts
				' as an equality test. Under the default ANSI_NULLS setting, a DBNull value
				' compared with '=' matches no row.
				If TypeOf aspParam.Value Is String Then

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] LIKE " & aspParam.ParameterName)

				Else

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & aspParam.ParameterName)

				End If

			Next

			' An empty parameter list leaves out the WHERE clause, and the whole table is loaded.
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the dataset with records from the table based on your parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
				       ByVal strOrderBy As String, _
					   ByVal scConnection As SqlConnection, _
					   ByVal ParamArray aspParams() As SqlParameter)


        Try

			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				If TypeOf aspParam.Value Is String Then

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] LIKE " & aspParam.ParameterName)

				Else

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & aspParam.ParameterName)

				End If

			Next

			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' The sort clause is checked only after the filter conditions are built, and it is
			' placed last as SQL requires.
			strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the table with records from the database.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
    ''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	''' <param name="lngfldPalletLocationID">Value identifying the record.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		                   ByVal scConnection As SqlConnection, _
						   ByVal lngfldPalletLocationID As Long)

		Try



			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation] " & _
	"WHERE [fldPalletLocationID] = @fldPalletLocationID"


			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try
	End Sub

	''' <summary>
	''' Fills the table with records from the database. Records are taken from the table according to the specified sort order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
    ''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
	''' <param name="lngfldPalletLocationID">Value identifying the record.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
				                   ByVal strOrderBy As String, _
								   ByVal scConnection As SqlConnection, _
						           ByVal lngfldPalletLocationID As Long)


		Try

			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation] " & _
	"WHERE [fldPalletLocationID] = @fldPalletLocationID " & _
	"ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

    ''' <summary>
	''' Fills the dataset with all the records in the table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
    ''' <param name="stTransaction">An open transaction to be used to retrieve the data as part of that transaction.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		                   ByVal scConnection As SqlConnection, _
						   ByVal stTransaction As SqlTransaction)

		Try


			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"


			' SqlClient refuses to run a command on a connection with a pending local transaction
			' unless the command carries that transaction. The transaction passed in must belong
			' to scConnection.
			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdMain.CommandTimeout = 30
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the table with records from the database. Records are taken from the table according to the specified sort order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
    ''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
    ''' <param name="stTransaction">An open transaction to be used to retrieve the data as part of that transaction.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
						   ByVal strOrderBy As String, _
						   ByVal scConnection As SqlConnection, _
						   ByVal stTransaction As SqlTransaction)

		Try

			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation] " & _
	"ORDER BY " & CheckOrderBy(strOrderBy)

			' The transaction is attached for the same reason as in the unsorted overload: without
			' it, the command cannot run on a connection that has a pending transaction.
			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdMain.CommandTimeout = 30
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the dataset with all the records in the table based on your parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	''' <param name="stTransaction">An open transaction to be used to retrieve the data as part of that transaction.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
					   ByVal scConnection As SqlConnection, _
					   ByVal stTransaction As SqlTransaction, _
					   ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
					"] = " & aspParam.ParameterName)

			Next

			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the dataset with all the records in the table based on your parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	''' <param name="stTransaction">An open transaction to be used to retrieve the data as part of that transaction.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
					  ByVal strOrderBy As String, _
					   ByVal scConnection As SqlConnection, _
					  ByVal stTransaction As SqlTransaction, _
					   ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
					"] = " & aspParam.ParameterName)

			Next

			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' ORDER BY goes after the WHERE clause, and the transaction is attached to the command
			' below.
			strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the dataset with records from the table based on your parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
    ''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
    ''' <param name="stTransaction">An open transaction to be used to retrieve the data as part of that transaction.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
						   ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
						   ByVal ParamArray aspParams() As SqlParameter)


        Try

			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
	Dim strSql As String = "SELECT " & _
	"[fldPalletLocationID], " & _
	"[fldPalletLocationDescription], " & _
	"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Same LIKE/'=' rule as the overload without a transaction: String values use LIKE
				' with caller-supplied wildcards, and all others use '='.
				If TypeOf aspParam.Value Is String Then

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] LIKE " & aspParam.ParameterName)

				Else

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & aspParam.ParameterName)

				End If

			Next

			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	'''  Fills the dataset with records from the table based on your parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="strOrderBy">a SQL order-by clause (the word "ORDER BY" is not necessary)</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	''' <param name="stTransaction">An open transaction to be used to retrieve the data as part of that transaction.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
				       ByVal strOrderBy As String, _
					   ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
					   ByVal ParamArray aspParams() As SqlParameter)


        Try

			Dim aspParam As SqlParameter
			Dim lstWhere As New List(Of String)
			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				If TypeOf aspParam.Value Is String Then

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] LIKE " & aspParam.ParameterName)

				Else

					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & aspParam.ParameterName)

				End If

			Next

			' With no parameters, only the ORDER BY is added and every row is returned in that
			' order.
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			strSql = strSql & " ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddRange(aspParams)
				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub

	''' <summary>
	''' Fills the table with records from the database.
	''' </summary>
	''' <param name="dsDataSet">Dataset to contain the retrieved records.</param>
	''' <param name="scConnection">An open sql connection to be used to retrieve the data.</param>
	''' <param name="lngfldPalletLocationID">Value identifying the record.</param>
    ''' <param name="stTransaction">An open transaction to be used to retrieve the data as part of that transaction.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
		                   ByVal scConnection As SqlConnection, _
								    ByVal stTransaction As SqlTransaction, _
   							   ByVal lngfldPalletLocationID As Long)

		Try



			Dim strSql As String = "SELECT " & _
		"[fldPalletLocationID], " & _
		"[fldPalletLocationDescription], " & _
		"[fldPalletLocationActive] " & _
	"FROM [PalletLocation] " & _
	"WHERE [fldPalletLocationID] = @fldPalletLocationID"


			' Reading through the caller's transaction lets this query run on a connection that
			' already has a pending transaction.
			Using cmdMain As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdMain.CommandTimeout = 30
				cmdMain.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

				Using adpMain As New SqlDataAdapter(cmdMain)

					adpMain.Fill(dsDataSet, "PalletLocation")
				End Using
			End Using


		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Fill: " & _
				"Error retrieving data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try
	End Sub

	''' <summary>
	''' Deletes the record from the database.
	''' </summary>
	''' <param name="lngfldPalletLocationID">Unique identifier value for the record to be deleted.</param>
	Friend Shared Sub Delete(ByVal lngfldPalletLocationID As Long)

		Try

			' Delete the record.

			Dim strSql As String = "DELETE FROM [PalletLocation] " & _
				"WHERE [fldPalletLocationID] = @fldPalletLocationID"

			' The delete runs on a new connection of its own, so it commits on its own and is not
			' part of any transaction on a caller's connection.
			Using cn as new SqlConnection(Connection.PcsConnectionString)
				cn.Open()

				Using cm as New SqlCommand(strSql, cn)
					cm.CommandTimeout = 30
					cm.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
					' The affected row count is not checked, so deleting an id that does not exist
					' completes without error.
					cm.ExecuteNonQuery()
				End Using
				cn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception

			Throw New ApplicationException("clsDbPalletLocation.Delete: " & _
				"Error deleting data from table ""PalletLocation"": " & _
				exc.Message, exc)

		End Try

	End Sub


	''' <summary>
	''' Deletes the specified record from the database.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SQLParameter)

        Try

			Dim aspParam As SQLParameter
    		Dim lstWhere As New List(Of String)
			Dim strSql As String = "DELETE FROM [PalletLocation]"

			' The connection is opened before the conditions are built. A bad parameter name is
			' therefore found only after opening, and Using still closes the connection on the way
			' out.
			Using cnMain As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
				cnMain.Open()


				For Each aspParam In aspParams

					If Not aspParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
					End If

						' Conditions are built as in the read methods: the name without '@' is the
						' column, compared with '=' and joined with AND.
						lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & _
							"] = " & aspParam.ParameterName)
				Next

				If lstWhere.Count > 0 Then
					strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
				Else
					Throw New ApplicationException("No condition given to identify the record to delete.")
				End If

				Using cmdMain As New SqlCommand(strSql, cnMain)

					cmdMain.CommandTimeout = 30
					cmdMain.Parameters.AddRange(aspParams)
					cmdMain.ExecuteNonQuery()

				End Using

				cnMain.Close()
			End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception

            Throw New ApplicationException("clsDbPalletLocation.Delete: " & _
                "Error deleting data from table ""PalletLocation"": " & _
                exc.Message, exc)

        End Try

	End Sub

End Class
