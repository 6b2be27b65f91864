' Loads the fldPICCode and fldPICName columns of the PIC table into a caller's DataSet under the
' table name "PIC". The overloads differ in three ways: the filter (none, one code, or one
' condition per SqlParameter using = or LIKE), whether an ORDER BY built by OrderByTerm is
' appended, and who supplies the connection. Overloads without a connection argument open and
' dispose their own from modGlobals.Connection.PcsConnectionString. The others run on the caller's
' connection, and optionally its transaction, and leave its lifetime to the caller. Every overload
' builds its SQL, binds any parameters and fills through a SqlDataAdapter. Any failure except a
' thread abort is wrapped in an ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbPIC

	''' <summary>
	''' Builds one equality test per parameter, appends the sort and runs on a connection it opens
	''' itself. With no parameters it returns the whole table in the requested order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			' Each parameter's name is also its column name, so every name must be the column name
			' prefixed with '@'. All names are checked while building the text, before any
			' connection is opened.
			For Each aspParam In aspParams
				' The exception is thrown inside the Try, so the caller receives it wrapped by the
				' Catch below, as the InnerException of a second ApplicationException.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Trim removes '@' from both ends to get the column name. For example, @fldPICName
				' yields "[fldPICName] = @fldPICName". Conditions are joined with AND, so a row
				' must satisfy all of them.
				alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			' With an empty ParamArray the list stays empty and no WHERE is added, so every row is
			' read.
			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			' strOrderBy goes into the SQL text unchanged, so it has to be a valid ORDER BY list
			' such as "[fldPICName] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create the connection object
			Using cnSQL As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The Using disposes the connection even when Fill throws; in that case the
				' explicit Close below is skipped.
				cnSQL.Open()

				'Create command object
				Using cmSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
					' The timeout is 30 seconds for the whole SELECT. A timeout arrives as a
					' SqlException and is wrapped like any other failure.
					cmSQL.CommandTimeout = 30
					' The same objects whose names were written into the WHERE text are bound
					' here, so each placeholder receives its value as a typed parameter rather
					' than as SQL text.
					cmSQL.Parameters.AddRange(aspParams)

					'Create the data adapter object
					Using adData As New SqlClient.SqlDataAdapter(cmSQL)
						'Fill dataset
						adData.Fill(dsDataSet, "PIC")
					End Using
				End Using

				'Close the connection
				cnSQL.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is passed on unwrapped so callers still see it as an abort; the
			' runtime would re-raise it at the end of the Catch in any case.
			Throw
		Catch ex As Exception
			' Every other failure, including the '@' check above, surfaces with a message naming
			' the table, and the original exception, such as a SqlException for an unknown column,
			' is kept as InnerException.
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Filters like the overload above but chooses LIKE or = per parameter and applies no sort, on
	''' a connection it opens itself.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				'-- Test if string and use like syntax instead
				If TypeOf aspParam.Value Is String Then
					' LIKE is chosen only when Value is a String at run time, and no wildcards are
					' added. The caller must put '%' or '_' into the value: "AB%" on @fldPICCode
					' matches codes starting with AB, while "AB" alone acts as an exact match.
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					' Any non-string Value, such as an Integer, falls through to '='. The choice
					' follows the runtime type of Value, not the parameter's SqlDbType.
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then
				' Two string parameters give, for example, "WHERE [fldPICCode] LIKE @fldPICCode
				' AND [fldPICName] LIKE @fldPICName".
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			'Create the connection object
			Using cnSQL As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSQL.Open()

				'Create command object
				Using cmSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
					cmSQL.CommandTimeout = 30
					' Rows go into the DataSet table "PIC", which is created on first use. Filling
					' the same DataSet again appends rows, or refreshes rows with matching keys
					' when the table has a primary key.
					cmSQL.Parameters.AddRange(aspParams)

					'Create the data adapter object
					Using adData As New SqlClient.SqlDataAdapter(cmSQL)
						'Fill dataset
						adData.Fill(dsDataSet, "PIC")
					End Using
				End Using

				'Close the connection
				cnSQL.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Combines FillLike's LIKE/= filter with a sort, on a connection it opens itself.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				'-- Test if string and use like syntax instead
				If TypeOf aspParam.Value Is String Then
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			' ORDER BY is appended after any WHERE clause, as SQL requires. With no parameters the
			' query returns the whole table sorted.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create the connection object
			Using cnSQL As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSQL.Open()

				'Create command object
				Using cmSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
					cmSQL.CommandTimeout = 30
					cmSQL.Parameters.AddRange(aspParams)

					'Create the data adapter object
					Using adData As New SqlClient.SqlDataAdapter(cmSQL)
						'Fill dataset
						adData.Fill(dsDataSet, "PIC")
					End Using
				End Using

				'Close the connection
				cnSQL.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Looks up rows by a single code on a connection it opens itself. If no code matches, nothing
	''' is added to the DataSet table beyond its schema.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldPICCode As String)
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE [fldPICCode] = @fldPICCode"

			'Create the connection object
			Using cnSQL As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSQL.Open()

				'Create command object
				Using cmSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
					cmSQL.CommandTimeout = 30
					' AddWithValue types the parameter from the .NET String, so it is sent as
					' NVarChar. A Nothing code leaves the value null, which SqlClient reports as a
					' parameter not supplied, and that error then reaches the caller through the
					' Catch.
					cmSQL.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

					'Create the data adapter object
					Using adData As New SqlClient.SqlDataAdapter(cmSQL)
						'Fill dataset
						adData.Fill(dsDataSet, "PIC")
					End Using
				End Using

				'Close the connection
				cnSQL.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same single-code lookup as Fill, with the sort applied to however many rows share that code.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldPICCode As String)
		Try
			Dim strSQL As String

			' The code stays a bound parameter while the sort text is concatenated into the
			' statement.
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE [fldPICCode] = @fldPICCode ORDER BY " & OrderByTerm(strOrderBy)

			'Create the connection object
			Using cnSQL As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnSQL.Open()

				'Create command object
				Using cmSQL As New SqlClient.SqlCommand(strSQL, cnSQL)
					cmSQL.CommandTimeout = 30
					cmSQL.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

					'Create the data adapter object
					Using adData As New SqlClient.SqlDataAdapter(cmSQL)
						'Fill dataset
						adData.Fill(dsDataSet, "PIC")
					End Using
				End Using

				'Close the connection
				cnSQL.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Reads the whole table on the caller's connection, which this method neither opens, closes
	''' nor disposes. SqlDataAdapter.Fill opens a closed connection for the call and closes it
	''' afterwards, and leaves an already open one open.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Whole-table read sorted through OrderByTerm, on the caller's connection, whose state Fill
	''' restores as described for the overload above.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		Try
			Dim strSQL As String

			' Without a filter, the ORDER BY follows the table name directly.
			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC] ORDER BY " & OrderByTerm(strOrderBy)

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Per-parameter equality filter on the caller's connection. Only the command and adapter are
	''' disposed here.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Same name-to-column rule as the self-connecting overloads: "@fldPICCode" becomes
				' "[fldPICCode] = @fldPICCode".
				alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30
				cmSQL.Parameters.AddRange(aspParams)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Equality filter plus sort, on the caller's connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			' The sort is added only after the WHERE text is complete, so the clauses come out in
			' the order SQL requires.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30
				cmSQL.Parameters.AddRange(aspParams)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' LIKE/= filter without a sort, on the caller's connection.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				'-- Test if string and use like syntax instead
				If TypeOf aspParam.Value Is String Then
					' The caller's value supplies any wildcard; a String without '%' or '_'
					' behaves as an exact match.
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30
				cmSQL.Parameters.AddRange(aspParams)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' LIKE/= filter plus sort, on the caller's connection.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				'-- Test if string and use like syntax instead
				If TypeOf aspParam.Value Is String Then
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			' With no parameters this yields the whole table sorted, the same result as the
			' FillSort overload that takes only a connection.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30
				cmSQL.Parameters.AddRange(aspParams)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Single-code lookup on the caller's connection; zero or more rows may come back.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPICCode As String)
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE [fldPICCode] = @fldPICCode"

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30
				' The code is bound rather than concatenated, so quotes or '%' in it are compared
				' literally.
				cmSQL.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Single-code lookup with a sort, on the caller's connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldPICCode As String)
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC] WHERE [fldPICCode] = @fldPICCode ORDER BY " & OrderByTerm(strOrderBy)

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection)
				cmSQL.CommandTimeout = 30
				cmSQL.Parameters.AddWithValue("@fldPICCode", strfldPICCode)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Whole-table read inside the caller's transaction. SqlClient refuses to run a command on a
	''' connection with a pending local transaction unless the command carries that transaction, so
	''' it is passed to the command constructor. The transaction must belong to scConnection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSQL.CommandTimeout = 30

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Whole-table read with a sort, inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC] ORDER BY " & OrderByTerm(strOrderBy)

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSQL.CommandTimeout = 30

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Equality filter inside the caller's transaction. The rows seen are those visible to that
	''' transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Column name and placeholder come from the same parameter name, so renaming a
				' parameter changes the column it filters.
				alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSQL.CommandTimeout = 30
				' Parameters are bound after the text is built. Their names must match the
				' placeholders exactly, including the '@' checked above.
				cmSQL.Parameters.AddRange(aspParams)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Equality filter and sort, inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			' ORDER BY follows the optional WHERE clause, as in the other sorted overloads.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSQL.CommandTimeout = 30
				cmSQL.Parameters.AddRange(aspParams)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' LIKE/= filter without a sort, inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim alstWhere As New Generic.List(Of String)

			strSQL = "SELECT [fldPICCode], [fldPICName] FROM [PIC]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				'-- Test if string and use like syntax instead
				If TypeOf aspParam.Value Is String Then
					' String values use LIKE with whatever wildcards the caller placed in them;
					' other types fall through to '=' below.
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					alstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If alstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(alstWhere.ToArray(), " AND ")
			End If

			'Create command object
			Using cmSQL As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmSQL.CommandTimeout = 30
				cmSQL.Parameters.AddRange(aspParams)

				'Create the data adapter object
				Using adData As New SqlClient.SqlDataAdapter(cmSQL)
					'Fill dataset
					adData.Fill(dsDataSet, "PIC")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped like every other overload; the message says "Fill" even when called through
			' FillLike or FillSort.
			Throw New ApplicationException("clsDbPIC.Fill: Error retrieving data from table ""PIC"": " & ex.Message, ex)
		End Try
	End Sub

End Class
