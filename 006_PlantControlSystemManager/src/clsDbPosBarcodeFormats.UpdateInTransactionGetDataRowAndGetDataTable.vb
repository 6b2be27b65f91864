' Reads and updates rows of the PosBarcodeFormats table, and every query selects its ID,
' PrefixMatch and DataFormat columns. The Update overloads run on a connection and transaction
' that the caller supplies and leaves open, so commit and rollback belong to the caller. The
' GetDataRow and GetDataTable families instead open their own connection from
' modGlobals.Connection.PcsConnectionString, fill a typed clsDtPosBarcodeFormats table and close
' the connection again, outside any caller transaction. ParamArray overloads turn each
' SqlParameter name into a column filter, and the Sort variants append an ORDER BY. Every method
' rethrows ThreadAbortException untouched and wraps any other failure in an ApplicationException
' that keeps the original as InnerException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosBarcodeFormats
	
	''' <summary>
	''' Sets PrefixMatch and DataFormat on the row whose ID equals intID, inside the caller's
	''' transaction. The affected-row count from ExecuteNonQuery is discarded, so an intID that
	''' matches no row finishes without error and changes nothing.
	''' </summary>
	Friend Shared Sub Update( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intID As Integer, _
		ByVal strPrefixMatch As String, _
		ByVal strDataFormat As String _
		)
		Try
			
			Const strSqlCommand As String = _
				"UPDATE [PosBarcodeFormats] " & _
				"SET " & _
					"[PrefixMatch] = @PrefixMatch, " & _
					"[DataFormat] = @DataFormat " & _
				"WHERE " & _
					"[ID] = @ID"
			
			' The command is bound to stTransaction because SqlClient refuses to execute a command
			' on a connection with an open transaction unless the command carries that
			' transaction.
			Using sqlCmd As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				' The timeout is in seconds and applies to this statement only.
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
				sqlCmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
				sqlCmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat
				sqlCmd.ExecuteNonQuery()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			
			' ThreadAbortException is rethrown as is, so the wrapping below cannot hide a thread
			' abort behind an ApplicationException.
			Throw
			
		Catch ex As Exception
			' Any other failure, including SQL errors and timeouts, is wrapped with the method and
			' table name prepended, so callers that need the SqlException must read
			' InnerException.
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Sub
	
	''' <summary>
	''' Runs the same UPDATE as the intID overload, but takes the three values from a typed row,
	''' indexed by the class's field-name members. A DBNull in the row is sent as SQL NULL. The
	''' row's own change state is left as it was, so this call does not accept the row's changes.
	''' </summary>
	Friend Shared Sub Update( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats _
		)
		Try
			
			Const strSqlCommand As String = _
				"UPDATE [PosBarcodeFormats] " & _
				"SET " & _
					"[PrefixMatch] = @PrefixMatch, " & _
					"[DataFormat] = @DataFormat " & _
				"WHERE " & _
					"[ID] = @ID"
			
			Using sqlCmd As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				' The row's current ID value selects the target row, so changing ID on the row
				' before this call redirects the update to a different record.
				sqlCmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
				sqlCmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
				sqlCmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)
				sqlCmd.ExecuteNonQuery()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Sub
	
	Friend Shared Sub Update( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intID As Integer, _
		ByVal ParamArray aspParams() As SqlParameter _
		)
		Dim strSqlCommand As String
		Dim lstSqlFields As New List(Of String)
		
		Try
			
			' build the SQL command string
			For Each spParam As SqlParameter In aspParams
				' The name check runs before any SQL is sent, so a bad name writes nothing.
				' Because the check sits inside the Try, the outer handler wraps this exception
				' again and prefixes its message.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' TrimStart strips only leading '@' characters, so the bracketed column is the
				' bare name while the placeholder keeps the full parameter name.
				lstSqlFields.Add( _
					"[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName _
				)
			Next
			
			strSqlCommand = _
				"UPDATE [PosBarcodeFormats] " & _
				"SET " & String.Join(", ", lstSqlFields.ToArray) & " " & _
				"WHERE [ID] = @ID"
			
			Using sqlCmd As New SqlCommand(strSqlCommand, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 30
				' @ID is added before the caller's parameters, so aspParams must not also contain
				' an @ID; a second parameter with that name would clash in the same command.
				sqlCmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
				' AddRange attaches the caller's SqlParameter objects to this command. ADO.NET
				' does not let a parameter that already belongs to one command's collection be
				' added to another, so each call needs fresh parameter objects.
				sqlCmd.Parameters.AddRange(aspParams)
				sqlCmd.ExecuteNonQuery()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			
			Throw
			
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Sub

	''' <summary>
	''' Returns the first row of an unfiltered select, or Nothing when the table is empty. With no
	''' ORDER BY, the server decides which row comes first.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		Dim drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing
		Try
			
			Const strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			' Each read opens its own connection, so it takes no part in any transaction a caller
			' holds open for Update.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						' Disposing a DataTable does not clear its rows, so the row taken from it
						' below stays readable after this block ends.
						Using dtTable As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
							sdaAdapter.Fill(dtTable)
							' Rows(0) is a plain DataRow. Assigning it to the typed row variable
							' is an implicit narrowing conversion that Option Strict Off permits,
							' and it throws at run time if the row is not a
							' clsDrPosBarcodeFormats.
							If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
						End Using
					End Using
					
				End Using
				' Close runs only on the success path; the enclosing Using still disposes the
				' connection when an exception leaves early.
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
		Return drRow
	End Function
	
	Friend Shared Function GetDataRow( _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		Dim drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing
		Try
			Dim spParam As SqlParameter
			Dim lstSqlFields As New List(Of String)
			
			' Declared as a variable rather than a Const because the WHERE clause is appended to
			' it below.
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			' add the field parameters to the SQL command string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Unlike TrimStart in Update, Trim strips '@' from both ends of the name. A DBNull
				' value produces a '= @name' test, which matches no row under SQL's default NULL
				' comparison.
				lstSqlFields.Add( _
					"[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName _
				)
			Next
			' The conditions are joined with AND, so a row must satisfy every parameter. Join here
			' is the Visual Basic Strings.Join.
			If (lstSqlFields.Count > 0) Then strSqlCommand &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						Using dtTable As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
							sdaAdapter.Fill(dtTable)
							' Any matches after the first are still fetched into the table, then
							' discarded with it.
							If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
						End Using
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
		Return drRow
	End Function
	
	Friend Shared Function GetDataRowLike( _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		Dim drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing
		Try
			Dim spParam As SqlParameter
			Dim lstSqlFields As New List(Of String)
			
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			' add the field parameters to the SQL command string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The test looks at the .NET type of Value, not at SqlDbType, so a parameter typed
				' VarChar whose Value is an Integer is compared with '='.
				If TypeOf (spParam.Value) Is String Then
					lstSqlFields.Add( _
						"[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName _
					)
				Else
					lstSqlFields.Add( _
						"[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName _
					)
				End If
			Next
			If (lstSqlFields.Count > 0) Then strSqlCommand &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						Using dtTable As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
							sdaAdapter.Fill(dtTable)
							If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
						End Using
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
		Return drRow
	End Function
	
	''' <summary>
	''' Returns the first row whose ID equals intID, or Nothing when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow( _
		ByVal intID As Integer _
		) As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats
		Dim drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats = Nothing
		Try
			
			Const strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats] " & _
				"WHERE [ID] = @ID"
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					' AddWithValue infers SqlDbType.Int from the Integer argument, matching the
					' explicit typing that Update uses.
					sqlCmd.Parameters.AddWithValue("@ID", intID)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						Using dtTable As New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
							sdaAdapter.Fill(dtTable)
							If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
						End Using
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataRow: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
		Return drRow
	End Function
	
	''' <summary>
	''' Returns every row, unordered, in a new typed table. The table is not disposed here, so its
	''' lifetime belongs to the caller.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			
			Const strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						' The function name serves as the return variable. If Fill throws, the
						' catch below raises an exception instead of returning, so a caller never
						' receives a partly filled table.
						GetDataTable = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTable)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
	''' <summary>
	''' Returns every row, sorted by the clause that OrderByTerm produces from strOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String _
		) As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			
			' strOrderBy goes into the SQL text as is, so it must be a valid ORDER BY list such as
			' "[PrefixMatch] DESC".
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats] " & _
				"ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						GetDataTableSort = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTableSort)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
	''' <summary>
	''' Returns all rows that match aspParams by equality. An empty aspParams returns the whole
	''' table, and no match yields an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			Dim spParam As SqlParameter
			Dim lstSqlFields As New List(Of String)
			
			' A variable, not a Const, because the optional WHERE clause is concatenated onto it.
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			' add the field parameters to the SQL command string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstSqlFields.Add( _
					"[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName _
				)
			Next
			If (lstSqlFields.Count > 0) Then strSqlCommand &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						GetDataTable = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTable)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
	''' <summary>
	''' Applies the same equality filter as GetDataTable(ParamArray) and adds ordering. strOrderBy
	''' comes first because a ParamArray must be the last parameter.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			Dim spParam As SqlParameter
			Dim lstSqlFields As New List(Of String)
			
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			' add the field parameters to the SQL command string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstSqlFields.Add( _
					"[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName _
				)
			Next
			If (lstSqlFields.Count > 0) Then strSqlCommand &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
			' ORDER BY is appended after the optional WHERE, the order SQL requires. The sort text
			' is concatenated into the statement, while the filter values travel as parameters.
			strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						GetDataTableSort = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTableSort)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
	''' <summary>
	''' Returns all rows matching aspParams, using LIKE for string values and '=' for everything
	''' else, as GetDataRowLike does, but keeps every match instead of the first.
	''' </summary>
	Friend Shared Function GetDataTableLike( _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			Dim spParam As SqlParameter
			Dim lstSqlFields As New List(Of String)
			
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			' add the field parameters to the SQL command string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					lstSqlFields.Add( _
						"[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName _
					)
				Else
					lstSqlFields.Add( _
						"[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName _
					)
				End If
			Next
			If (lstSqlFields.Count > 0) Then strSqlCommand &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						GetDataTableLike = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTableLike)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
	Friend Shared Function GetDataTableLikeSort( _
		ByVal strOrderBy As String, _
		ByVal ParamArray aspParams() As SqlParameter _
		) As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			Dim spParam As SqlParameter
			Dim lstSqlFields As New List(Of String)
			
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats]"
			
			' add the field parameters to the SQL command string
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					lstSqlFields.Add( _
						"[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName _
					)
				Else
					lstSqlFields.Add( _
						"[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName _
					)
				End If
			Next
			If (lstSqlFields.Count > 0) Then strSqlCommand &= " WHERE " & Join(lstSqlFields.ToArray, " AND ")
			strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						GetDataTableLikeSort = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTableLikeSort)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
	''' <summary>
	''' Returns the rows whose ID equals intID as a table, possibly empty, for callers that want a
	''' table rather than the single row that GetDataRow(intID) gives.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal intID As Integer _
		) As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			
			Const strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats] " & _
				"WHERE [ID] = @ID"
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddWithValue("@ID", intID)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						GetDataTable = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTable)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
	''' <summary>
	''' Filters by ID and then sorts, so the ORDER BY only changes the result when more than one row
	''' shares that ID.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal intID As Integer _
		) As clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
		Try
			
			Dim strSqlCommand As String = _
				"SELECT " & _
					"[ID], " & _
					"[PrefixMatch], " & _
					"[DataFormat] " & _
				"FROM [PosBarcodeFormats] " & _
				"WHERE [ID] = @ID " & _
				"ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using sqlCmd As New SqlCommand(strSqlCommand, scConnection)
					sqlCmd.CommandTimeout = 30
					' As in GetDataTable(intID), @ID is the only parameter; the sort text is
					' already part of the statement.
					sqlCmd.Parameters.AddWithValue("@ID", intID)
					
					Using sdaAdapter As New SqlDataAdapter(sqlCmd)
						GetDataTableSort = New clsDbPosBarcodeFormats.clsDtPosBarcodeFormats
						sdaAdapter.Fill(GetDataTableSort)
					End Using
					
				End Using
				scConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPosBarcodeFormats.GetDataTable: Error retrieving data from table ""PosBarcodeFormats"": " & ex.Message, _
				ex _
			)
		End Try
	End Function
	
End Class
