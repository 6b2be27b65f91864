' Reads rows of the Operator table, either on the caller's connection and transaction or through a
' new connection of its own. Each method builds a SELECT of the same ten columns. It may add a
' WHERE clause, built from the key or from caller-supplied SqlParameters, and an ORDER BY taken
' from OrderByTerm. It then runs the query through a SqlDataAdapter. The transaction-bound methods
' return a new clsDtOperator or clsDsOperator, while the Fill methods load into a DataSet owned by
' the caller. Every failure except a thread abort is rewrapped as an ApplicationException that
' names a method and the table.
Imports System.Data.SqlClient
Imports System.Collections.Generic

Friend Partial NotInheritable Class clsDbOperator

#Region "Methods"



	''' <summary>
	''' Returns the rows whose fldOperatorCode equals the given code, sorted by the caller's order
	''' term, as a standalone clsDtOperator rather than a data set. The command runs on the caller's
	''' connection and is enlisted in stTransaction, so it reads within that transaction. The
	''' adapter leaves the connection open or closed as the caller left it.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtfldOperatorCode As Int16) As clsDtOperator

		Try
			' Whatever OrderByTerm returns is concatenated after ORDER BY as literal SQL. Only the
			' key is bound as a parameter, and the result has zero rows when no operator has this
			' code.
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode ORDER BY " & OrderByTerm(strOrderBy)

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' The timeout is in seconds; a slower query raises an exception that the catch
				' below wraps.
				objSqlCommand.CommandTimeout = 30

				' AddWithValue infers the SQL type from the Int16 argument, so the key is sent as
				' a smallint parameter and is never written into the SQL text.
				objSqlCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim dt As New clsDtOperator()

					' Fill loads straight into the DataTable. The adapter opens and closes the
					' connection itself only if it finds it closed.
					objSqlDataAdapter.Fill(dt)

					Return dt

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			' Rethrown unchanged so that a thread abort is not wrapped like the other errors; the
			' same pattern recurs in every method below.
			Throw

		Catch ex As Exception

			' The original exception is kept as InnerException, so the SQL error details and the
			' stack trace stay available to callers.
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns every Operator row, unfiltered and unsorted, in the Operator table of a new
	''' clsDsOperator, using the caller's connection and transaction.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsOperator

		Try
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					' Passing the name Operator makes the adapter fill the data set's table of
					' that name instead of creating a default table called Table.
					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function


	''' <summary>
	''' strOrderBy is inserted as literal SQL rather than as a parameter, so it must hold valid
	''' column names with an optional ASC or DESC. An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsOperator

		Try
			' The order term follows an unfiltered SELECT, so all rows come back in whatever order
			' OrderByTerm produces.
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] ORDER BY " & OrderByTerm(strOrderBy)

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function


	''' <summary>
	''' Builds an equality filter from any number of SqlParameters, one condition per parameter.
	''' Each condition takes its column name from the parameter's name.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDsOperator

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			' Each name must start with '@'. With the '@' removed, it must match an Operator
			' column, because it is written into the SQL as a bracketed column name.
			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' For example, @fldOperatorName and @fldOperatorActive add "[fldOperatorName] =
				' @fldOperatorName" and "[fldOperatorActive] = @fldOperatorActive". Trim strips
				' '@' from both ends, so a trailing '@' would also disappear from the column name.
				al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			' With no parameters the list stays empty, no WHERE is added, and the whole table is
			' returned.
			If al.Count > 0 Then
				' Conditions are joined with AND, so a row must match every parameter. The two
				' examples above become "WHERE [fldOperatorName] = @fldOperatorName AND
				' [fldOperatorActive] = @fldOperatorActive".
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				' The caller's own parameter objects are attached, so their names bind to the
				' placeholders written above. ADO.NET refuses a SqlParameter that is already held
				' by another command's collection.
				objSqlCommand.Parameters.AddRange(aspParams)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Builds the same AND-joined equality filter as the parameterised GetDataSet, then adds the
	''' caller's sort.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDsOperator

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			If al.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			' ORDER BY is appended only after any WHERE clause, because SQL requires ORDER BY to
			' come after WHERE.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				objSqlCommand.Parameters.AddRange(aspParams)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Works like the parameterised GetDataSet, except that parameters holding strings are matched
	''' with LIKE instead of =.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDsOperator

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				' The test looks at the runtime type of Value. A value of "Ad%" on
				' @fldOperatorName gives "[fldOperatorName] LIKE @fldOperatorName", which matches
				' names starting with Ad, while an Int16 code still gives "=". A Value of Nothing
				' or DBNull is not a String, so it also gets "=". No wildcards are added here;
				' they must be in the value itself.
				If TypeOf (objParam.Value) Is String Then
					al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
				Else
					al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
				End If

			Next

			If al.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				objSqlCommand.Parameters.AddRange(aspParams)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataSetLike with the caller's sort, which is appended
	''' after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDsOperator

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				If TypeOf (objParam.Value) Is String Then
					al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
				Else
					al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
				End If

			Next

			If al.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				objSqlCommand.Parameters.AddRange(aspParams)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Looks up one key and returns a clsDsOperator. Its Operator table holds the rows with this
	''' fldOperatorCode, or none.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtfldOperatorCode As Int16) As clsDsOperator

		Try
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				objSqlCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetDataSet: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Runs the same key query as the Int16 overload of GetDataSet; only the method name in its
	''' error message differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal shtfldOperatorCode As Int16) As clsDsOperator

		Try
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				objSqlCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Produces the same SQL as the parameterised GetDataSet. Nothing limits the result to one row,
	''' so several rows may come back when the parameters do not include a unique column.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDsOperator

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			If al.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				objSqlCommand.Parameters.AddRange(aspParams)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function


	''' <summary>
	''' Builds its filter exactly as GetDataSetLike does, and can likewise return any number of
	''' matching rows.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDsOperator

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				If TypeOf (objParam.Value) Is String Then
					al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
				Else
					al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
				End If

			Next

			If al.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				objSqlCommand.CommandTimeout = 30

				objSqlCommand.Parameters.AddRange(aspParams)

				Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

					Dim ds As New clsDsOperator()

					objSqlDataAdapter.Fill(ds, "Operator")

					Return ds

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Function


	''' <summary>
	''' Loads all Operator rows into the caller's DataSet through a connection of its own, so the
	''' read runs outside any transaction the caller holds.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Try
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			' The connection string comes from Connection.PcsConnectionString. The connection is
			' opened here and disposed by the Using block even when Fill throws.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					objSqlCommand.CommandTimeout = 30

					Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

						' Rows are added to the Operator table of dsDataSet. Rows already in that
						' table remain, and if the table has a primary key, incoming rows with a
						' matching key refresh the existing rows instead of duplicating them.
						objSqlDataAdapter.Fill(dsDataSet, "Operator")

					End Using

				End Using

				' Close is reached only on success; on an exception the Using block still closes
				' the connection.
				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.Fill: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Counterpart of GetDataSetSort on its own connection: all rows, ordered by the caller's term,
	''' are loaded into dsDataSet.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Try
			' The order term is evaluated before the connection opens, so a failure inside
			' OrderByTerm is wrapped without contacting the database.
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					objSqlCommand.CommandTimeout = 30

					Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

						objSqlDataAdapter.Fill(dsDataSet, "Operator")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.Fill: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Counterpart of the parameterised GetDataSet on its own connection. The filter is built
	''' before the connection opens, so a parameter name without '@' fails before the database is
	''' touched.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ParamArray ByVal aspParams() As SqlClient.SqlParameter)

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			If al.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					objSqlCommand.CommandTimeout = 30

					' Parameters are attached only after the SQL has been built, so every
					' placeholder in the WHERE clause has a matching parameter on the command.
					objSqlCommand.Parameters.AddRange(aspParams)

					Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

						objSqlDataAdapter.Fill(dsDataSet, "Operator")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.Fill: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Filters by equality on the caller's parameters and sorts by the caller's term, loading the
	''' result into dsDataSet over a new connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlClient.SqlParameter)

		Try
			Dim al As New List(Of String)
			Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"

			For Each objParam In aspParams

				If Not objParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
				End If

				al.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)

			Next

			If al.Count > 0 Then
				strSQL &= " WHERE " & String.Join(" AND ", al.ToArray())
			End If

			' As in the transaction-bound versions, the sort goes after the WHERE clause, and it
			' still applies when the parameter list is empty.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using objSqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					objSqlCommand.CommandTimeout = 30

					objSqlCommand.Parameters.AddRange(aspParams)

					Using objSqlDataAdapter As New SqlClient.SqlDataAdapter(objSqlCommand)

						' The filtered, sorted rows are added to the Operator table of the
						' caller's DataSet, following the same rules as the unfiltered Fill.
						objSqlDataAdapter.Fill(dsDataSet, "Operator")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsDbOperator.Fill: Error retrieving data from table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub



#End Region

End Class
