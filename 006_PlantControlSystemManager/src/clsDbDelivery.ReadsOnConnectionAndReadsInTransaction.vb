' Reads rows of the Delivery table into typed containers: clsDtDelivery tables, clsDsDelivery data
' sets filled under the table name "Delivery", or a single clsDrDelivery row. Every query selects
' the same six columns. Each query filters in one of three ways: by fldDeliveryID, by an AND of
' caller-supplied SqlParameters whose names without the '@' are the column names, or not at all.
' The Sort variants append an ORDER BY that must first pass ValidOrderBy, and the Like variants
' turn String-valued parameters into LIKE tests and all others into equality. Each method runs on
' the caller's connection with a 30-second timeout, and only GetDataRow also takes a transaction.
' Failures other than thread aborts reach the caller as ApplicationException with the original
' kept as the inner exception.
Partial Friend NotInheritable Class clsDbDelivery

#Region " GetData Methods "

	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDelivery
		Dim dt As clsDtDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				' Each parameter name doubles as a column name, so it must start with '@'. The
				' check runs inside the Try, so the caller receives it wrapped by the general
				' catch below.
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only values whose runtime type is String get LIKE, so '%' and '_' in such a
				' value act as wildcards; numbers, dates and DBNull all fall to the '=' branch.
				If TypeOf spParam.Value Is String Then
					' Trim strips every leading and trailing '@', so "@fldCustomerID" yields the
					' bracketed column [fldCustomerID], while the placeholder on the right keeps
					' its '@'.
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' The WHERE keyword is added only when at least one test exists, so an empty parameter
			' list leaves the SELECT unfiltered instead of producing a bare WHERE.
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' The placeholders written into the text above are bound here by the same
				' parameter objects, so every name used in listWhere has a matching parameter on
				' the command.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dt = New clsDtDelivery
					' The cast selects the DataTable overload of Fill. Fill opens the connection
					' if it is closed and closes it again afterwards, but leaves an already open
					' connection open.
					sdaAdapter.Fill(CType(dt, System.Data.DataTable))
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged before the general handler below can wrap it in
			' ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure, including the '@' check and SQL errors from the server,
			' surfaces as ApplicationException with the original error kept as InnerException.
			Throw New System.ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		' This line is reached only after Fill succeeded, so dt is set; an empty table means no
		' rows matched.
		Return dt
	End Function

	''' <summary>
	''' Uses the same LIKE/equality filter building as GetDataTableLike, then appends the caller's
	''' ORDER BY after the WHERE clause, because SQL requires ORDER BY to come last.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDelivery
		Dim dt As clsDtDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			' ValidOrderBy runs before any command is created, so rejected sort text ends the call
			' without a round trip to the server, and its exception is wrapped by the catch below.
			strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dt = New clsDtDelivery
					sdaAdapter.Fill(CType(dt, System.Data.DataTable))
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return dt
	End Function

	''' <summary>
	''' Fetches the rows whose fldDeliveryID equals the given value into a clsDtDelivery; an ID with
	''' no match gives an empty table, not an error.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long) As clsDtDelivery
		Dim dt As clsDtDelivery
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
				scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dt = New clsDtDelivery
					sdaAdapter.Fill(CType(dt, System.Data.DataTable))
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return dt
	End Function

	''' <summary>
	''' Performs the same ID lookup as GetDataTable, with the validated ORDER BY concatenated
	''' straight onto the fixed WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long) As clsDtDelivery
		Dim dt As clsDtDelivery
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID ORDER BY " & ValidOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dt = New clsDtDelivery
					sdaAdapter.Fill(CType(dt, System.Data.DataTable))
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataTable: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return dt
	End Function

	''' <summary>
	''' Loads the whole Delivery table, with no filter and no sort, into a new clsDsDelivery.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery
					' Naming the target table "Delivery" makes Fill put the rows into the data
					' set's table of that name, creating it when the data set has none, so callers
					' find them under that name.
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Performs an unfiltered load like the parameterless GetDataSet, ordered by the validated sort
	''' text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] ORDER BY " & ValidOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Unlike the Like variants, this turns every parameter into an equality test whatever its
	''' type, so a String value containing '%' is compared literally. With no parameters it returns
	''' the whole table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' For example, @fldCustomerID = 12 produces [fldCustomerID] = @fldCustomerID.
				listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery()
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Applies the equality-only filter of the parameter overload of GetDataSet, followed by the
	''' validated ORDER BY after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery()
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Data-set counterpart of GetDataTableLike: String values use LIKE, all others use '=', and
	''' the rows land in the data set's "Delivery" table.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery()
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Combines the LIKE/equality filter with a validated ORDER BY and fills a new clsDsDelivery.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery()
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Performs the fldDeliveryID lookup of GetDataTable but returns the rows inside a
	''' clsDsDelivery under the table name "Delivery".
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Performs the ID lookup of the ID overload of GetDataSet, with the validated ORDER BY
	''' appended to the fixed text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID ORDER BY " & ValidOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataSet: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Runs the same ID query as the ID overload of GetDataSet. The data set holds zero rows when
	''' the ID is absent, and nothing here limits it to one row.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDeliveryID As Long) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery] WHERE [fldDeliveryID] = @fldDeliveryID"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Uses equality-only filtering like the parameter overload of GetDataSet, with errors labelled
	''' GetRecord.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery()
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Uses LIKE for String values and '=' for all others, as GetDataSetLike does, and returns the
	''' rows in a data set with errors labelled GetRecord.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsDelivery
		Dim ds As clsDsDelivery
		Try
			Dim strSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim listWhere As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			For Each spParam In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray(), " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					ds = New clsDsDelivery()
					sdaAdapter.Fill(CType(ds, System.Data.DataSet), "Delivery")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetRecord: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return ds
	End Function

	''' <summary>
	''' Reads the Delivery table with no filter and no sort inside the caller's transaction and
	''' returns its first row as clsDrDelivery, or Nothing when the table is empty. Which row comes
	''' first depends on the order the server returns.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrDelivery
		Dim dr As clsDrDelivery = Nothing
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldDeliveryID], [fldDeliveryTruckRegNo], [fldOperatorCode], [fldCustomerID], [fldDeliveryNote], [fldDeliveryDespatchDate] FROM [Delivery]"
			' Passing the transaction lets the command run on a connection that has a pending
			' local transaction, and the read then sees that transaction's own uncommitted
			' changes.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dt As New clsDtDelivery
						sdaAdapter.Fill(CType(dt, System.Data.DataTable))
						' Only row 0 is kept; on an empty result dr keeps the Nothing it was
						' declared with.
						If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsDrDelivery)
					End Using
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbDelivery.GetDataRow: Error retrieving data from table ""Delivery"": " & ex.Message, ex)
		End Try
		Return dr
	End Function

	''' <summary>
	''' Accepts the sort text only if it is a comma-separated list of column terms, and returns it
	''' unchanged. The text is concatenated into the SQL rather than bound as a parameter, so this
	''' check is all that limits it.
	''' </summary>
	Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
		' One term is a bracketed name or a run of word characters, optionally followed by dotted
		' parts such as [Delivery].[fldDeliveryID], and then an optional ASC or DESC after
		' whitespace.
		Const strColumn As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
		' The anchors make the pattern cover the whole string, IgnoreCase admits asc and desc, and
		' Nothing is rejected before the regex runs. "fldCustomerID DESC, [fldDeliveryID]" passes,
		' while an empty string, a trailing comma or "fldCustomerID DESC NULLS" fails.
		If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		Return strOrderBy
	End Function

#End Region

End Class
