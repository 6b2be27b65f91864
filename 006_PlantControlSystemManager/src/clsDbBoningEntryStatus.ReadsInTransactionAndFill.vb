' Runs read-only SELECTs against the BoningEntryStatus table, always returning the same three
' columns, and hands the rows back as a new typed table or data set, or adds them to a caller's
' DataSet. Most methods run on the caller's connection and transaction, so the connection must
' already be open whenever a transaction is passed. The two Fill subs instead open their own
' connection from modGlobals.Connection.PcsConnectionString. Filtered overloads turn each
' SqlParameter's name into a column test joined with AND, and Sort overloads check the order text
' against SortListOrBlankPattern before appending what OrderByTerm returns. Any failure except a
' thread abort comes back as an ApplicationException wrapping the original.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBoningEntryStatus

	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBoningEntryStatus
		Try
			Dim strWhere As String
			Dim pParam As SqlClient.SqlParameter
            Dim atxtWhereItems As New List(Of String)
			strWhere = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			' The column name is taken from the parameter name, so each parameter must be named
			' exactly like a column of BoningEntryStatus, plus the leading '@'. A name that is not
			' a column fails only when the query runs, and that error is wrapped below.
			For	Each pParam In aspParams
				' This check runs before any SQL is sent, so one badly named parameter stops the
				' whole call. The ApplicationException raised here is itself caught and wrapped by
				' the outer handler.
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				' A parameter whose Value is Nothing or DBNull is not a String, so it takes the
				' "=" form. Under SQL Server's default null handling "= NULL" matches no rows, so
				' nulls cannot be searched for this way.
				If	TypeOf pParam.Value Is String	Then
					' Trim strips '@' from both ends of the name, so
					' "@fldBoningEntryStatusDescription" becomes
					' "[fldBoningEntryStatusDescription]", while the placeholder keeps the
					' original name.
					atxtWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
                    atxtWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
			Next
			
			' Joining with " AND " means every condition must hold; these overloads give no way to
			' express OR.
			If	atxtWhereItems.Count > 0	Then _
					strWhere = strWhere & " WHERE " & Join(atxtWhereItems.ToArray, " AND ")
			
			' Passing stTransaction enlists the command in the caller's transaction. SqlClient
			' refuses to run a command on a connection with a pending transaction unless the
			' command carries it, and the argument may be Nothing when there is none.
			Using cmCommand As New SqlClient.SqlCommand(strWhere, scConnection, stTransaction)
				' The timeout is 30 seconds; a slower query raises a SqlException, which the catch
				' below wraps.
				cmCommand.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached here, and ADO.NET allows a
				' parameter in only one command's collection at a time. Reusing the same objects
				' for a second call can therefore fail, so callers should create fresh ones per
				' call.
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					' The result is created just before Fill, so if Fill throws, the exception
					' propagates and no partly filled table is returned. If the connection is
					' closed and no transaction is given, the adapter opens it for the fill and
					' closes it again.
					GetDataTableLike = New clsDtBoningEntryStatus
					daAdapter.Fill(GetDataTableLike)
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			' Rethrown as is, so a thread abort is not disguised as a data error by the general
			' handler below.
			Throw
		Catch ex As Exception
			' The inner exception is kept, and its message is repeated in the new one, so logs
			' that print only Message still show the server's error text.
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses the same filter building as GetDataTableLike, followed by an ORDER BY. The sort text is
	''' checked only after the WHERE clause is built, so a bad parameter name is reported before a
	''' bad sort order.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBoningEntryStatus
		Try
			Dim strWhere As String
			Dim pParam As SqlClient.SqlParameter
            Dim atxtWhereItems As New List(Of String)
			strWhere = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			For	Each pParam In aspParams
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				If	TypeOf pParam.Value Is String	Then
					atxtWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
                    atxtWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
			Next
			
			If	atxtWhereItems.Count > 0	Then _
					strWhere = strWhere & " WHERE " & Join(atxtWhereItems.ToArray, " AND ")
			
			' The sort text is concatenated into the SQL, not sent as a parameter, so this pattern
			' is its only check. It allows column names, each with an optional ASC or DESC.
			' "[fldBoningEntryStatusDescription] DESC, fldBoningEntryStatusID" passes, while
			' quotes, semicolons, hyphens or parentheses are rejected. Appending "" turns Nothing
			' into an empty string before matching.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' Only text that passed the pattern reaches OrderByTerm. Its result is appended after
			' the WHERE clause, which is where SQL requires ORDER BY to come.
			strWhere = strWhere & " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cmCommand As New SqlClient.SqlCommand(strWhere, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataTableLikeSort = New clsDtBoningEntryStatus
					daAdapter.Fill(GetDataTableLikeSort)
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Selects rows whose fldBoningEntryStatusID equals the given Long; AddWithValue infers a
	''' bigint parameter from the Long type. If no row has that ID, an empty table is returned
	''' rather than an error.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBoningEntryStatusID As Long) As clsDtBoningEntryStatus
		Try
			Const strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataTable = New clsDtBoningEntryStatus
					daAdapter.Fill(GetDataTable)
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same single-ID query as GetDataTable, with an ORDER BY. The order text is validated
	''' first, so invalid text throws before any command is created.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBoningEntryStatusID As Long) As clsDtBoningEntryStatus
		Try
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' Unlike the constant in GetDataTable, this text is a variable because the ORDER BY
			' part is only known at run time.
			Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID ORDER BY " & OrderByTerm(strOrderBy)
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataTableSort = New clsDtBoningEntryStatus
					daAdapter.Fill(GetDataTableSort)
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Reads the whole table into a new typed data set under the table name "BoningEntryStatus".
	''' DataAdapter.Fill puts the rows into the data set's table of that name, creating one if the
	''' data set has none.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsBoningEntryStatus
		Try
			Const strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataSet = New clsDsBoningEntryStatus
					daAdapter.Fill(GetDataSet, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Unfiltered read of all rows, ordered by the validated sort text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsBoningEntryStatus
		Try
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] ORDER BY " & OrderByTerm(strOrderBy)
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataSetSort = New clsDsBoningEntryStatus
					daAdapter.Fill(GetDataSetSort, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' In this filter overload every parameter becomes an equality test, even for string values,
	''' unlike the Like variants. A value such as "Bon%" is therefore matched literally, percent
	''' sign included.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
			Dim pParam As SqlClient.SqlParameter
            Dim astrWhereItems As New List(Of String)
			
			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			For	Each pParam In aspParams
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				' Example: @fldBoningEntryStatusID = 3 yields "[fldBoningEntryStatusID] =
				' @fldBoningEntryStatusID".
				astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next
			
			If	astrWhereItems.Count > 0	Then _
					strSQL = strSQL & " WHERE " & Join(astrWhereItems.ToArray, " AND ")
			
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataSet = New clsDsBoningEntryStatus
					daAdapter.Fill(GetDataSet, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Applies the equality filter of the matching GetDataSet overload, then appends the validated
	''' ORDER BY after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
            Dim pParam As SqlClient.SqlParameter
            Dim astrWhereItems As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			For	Each pParam In aspParams
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next
			
			If	astrWhereItems.Count > 0	Then _
					strSQL = strSQL & " WHERE " & Join(astrWhereItems.ToArray, " AND ")

			' Checked after the parameter loop, so a parameter naming error is reported ahead of a
			' sort error.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataSetSort = New clsDsBoningEntryStatus
					daAdapter.Fill(GetDataSetSort, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Data-set counterpart of GetDataTableLike: string values are compared with LIKE and all other
	''' values with "=", joined with AND.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
            Dim pParam As SqlClient.SqlParameter
            Dim astrWhereItems As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			For	Each pParam In aspParams
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				' The type of the value decides the form, not the column type. Passing the string
				' "12" against a numeric column still produces LIKE and leaves the conversion to
				' SQL Server.
				If	TypeOf pParam.Value Is String	Then
					astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
                    astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
			Next
			
			If	astrWhereItems.Count > 0	Then _
					strSQL = strSQL & " WHERE " & Join(astrWhereItems.ToArray, " AND ")
			
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataSetLike = New clsDsBoningEntryStatus
					daAdapter.Fill(GetDataSetLike, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filter of GetDataSetLike with the validated sort order; with no parameters
	''' it returns every row in the requested order.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
            Dim pParam As SqlClient.SqlParameter
            Dim astrWhereItems As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			For	Each pParam In aspParams
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				If	TypeOf pParam.Value Is String	Then
					astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
                    astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
			Next
			
			If	astrWhereItems.Count > 0	Then _
					strSQL = strSQL & " WHERE " & Join(astrWhereItems.ToArray, " AND ")
			
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataSetLikeSort = New clsDsBoningEntryStatus
					daAdapter.Fill(GetDataSetLikeSort, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Fetches rows for one fldBoningEntryStatusID into a new typed data set. An unknown ID yields
	''' an empty "BoningEntryStatus" table, not an exception.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetDataSet = New clsDsBoningEntryStatus
					daAdapter.Fill(GetDataSet, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same single-ID query as the matching GetDataSet overload. Nothing here checks that
	''' a row was found, so an absent ID gives an empty table.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetRecord = New clsDsBoningEntryStatus
					daAdapter.Fill(GetRecord, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses an equality-only filter like the parameter overload of GetDataSet. It does not limit
	''' the result to one row, so parameters that match several rows return all of them.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
            Dim pParam As SqlClient.SqlParameter
            Dim astrWhereItems As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			For	Each pParam In aspParams
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next
			
			If	astrWhereItems.Count > 0	Then _
					strSQL = strSQL & " WHERE " & Join(astrWhereItems.ToArray, " AND ")
			
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetRecord = New clsDsBoningEntryStatus
					daAdapter.Fill(GetRecord, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' As in GetDataSetLike, string values use LIKE. A pattern such as "%" with no other condition
	''' returns every row with a non-null value in that column.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBoningEntryStatus
		Try
			Dim strSQL As String
            Dim pParam As SqlClient.SqlParameter
            Dim astrWhereItems As New List(Of String)

			strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			
			For	Each pParam In aspParams
				If	pParam.ParameterName.StartsWith("@") = False	Then _
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				
				If	TypeOf pParam.Value Is String	Then
					astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
                    astrWhereItems.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
                End If
			Next
			
			If	astrWhereItems.Count > 0	Then _
					strSQL = strSQL & " WHERE " & Join(astrWhereItems.ToArray, " AND ")
			
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					GetRecordLike = New clsDsBoningEntryStatus
					daAdapter.Fill(GetRecordLike, "BoningEntryStatus")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Adds all rows of BoningEntryStatus to the caller's DataSet under the table name
	''' "BoningEntryStatus". It uses a connection it opens itself, so it runs outside any caller's
	''' transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
					cmCommand.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						' Rows are added to whatever the table already holds. If that table has a
						' primary key, incoming rows with matching keys replace the existing
						' values instead of being duplicated.
						daAdapter.Fill(dsDataSet, "BoningEntryStatus")
					End Using
				End Using
				' The Using block also closes the connection when an exception leaves early; this
				' explicit Close covers only the normal path.
				cnConnection.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Ordered form of Fill. The sort text is checked before the connection is opened, so an
	''' invalid order costs no round trip to the server.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", SortListOrBlankPattern) Then _
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] ORDER BY " & OrderByTerm(strOrderBy)
			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
					cmCommand.CommandTimeout = 30
					Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
						daAdapter.Fill(dsDataSet, "BoningEntryStatus")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBoningEntryStatus.Fill: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
		End Try
	End Sub

End Class
