Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductProduction

#Region " FillSort "

	' Procedure FillSort
	'		Fill a DataSet and add a table named "ProductProduction" to that DataSet
	'		containing the data retrieved from database.
	'		strOrderBy = Column name(s) to sort by separated by commas
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' The sort clause follows FROM with no WHERE, so every row of the table is loaded.
		Try
			Dim strCmdText As String
			strCmdText = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], " &
 "[fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] ORDER BY " & OrderByTerm(strOrderBy)
			Using cmSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(cmSelect)
					' If the data set already holds a "ProductProduction" table, Fill adds the
					' rows to it instead of replacing it. Fill also opens a closed connection
					' itself and closes it again afterward.
					daAdapter.Fill(dsDataSet, "ProductProduction")
				End Using
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			' Rethrown as is, so the abort is not wrapped in an ApplicationException and keeps its
			' own type for callers.
			Throw
		Catch excp As Exception
			' Every other failure, including a SqlException or a timeout after 30 seconds, reaches
			' the caller as an ApplicationException with the original as InnerException.
			Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

#End Region

#Region " Fill "

	' Procedure Fill
	'		Fill a DataSet and add a table named "ProductProduction" to that DataSet
	'		containing the data retrieved from database.
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Each parameter name doubles as the column name, so parameters must be named after
		' columns of ProductProduction. Several parameters are combined with AND. With none, no
		' WHERE is added and the whole table is loaded.
		Try
			Dim strCmdText As String
			Dim aspParam As SqlParameter
			Dim colWhere As New List(Of String)
			strCmdText = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], " &
 "[fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"
			For Each aspParam In aspParams
				' Needed because the column name is taken by stripping the '@'. A name without it
				' would not match the placeholder in the SQL text.
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' For example, "@fldProductCode" gives "[fldProductCode] = @fldProductCode". Trim
				' removes every leading and trailing '@', not only the first.
				colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] = " & aspParam.ParameterName)
			Next
			If (colWhere.Count > 0) Then
				strCmdText &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If
			Using cmSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				' A SqlParameter can belong to only one parameter collection, so pass fresh
				' parameter objects for each call rather than ones already given to another
				' command.
				cmSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSelect)
					daAdapter.Fill(dsDataSet, "ProductProduction")
				End Using
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Fill
	'		Fill a DataSet and add a table named "ProductProduction" to that DataSet
	'		containing the data retrieved from database.
	'		strOrderBy = Column name(s) to sort by separated by commas
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strCmdText As String
			Dim aspParam As SqlParameter
			Dim colWhere As New List(Of String)
			strCmdText = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], " &
 "[fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"
			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] = " & aspParam.ParameterName)
			Next
			If (colWhere.Count > 0) Then
				strCmdText &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If
			' ORDER BY must come after the WHERE clause, so it is appended only once the filter
			' has been built.
			strCmdText &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSelect)
					daAdapter.Fill(dsDataSet, "ProductProduction")
				End Using
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Fill
	'		Fill a DataSet and add a table named "ProductProduction" to that DataSet
	'		containing the data retrieved from database.
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Like Fill, but a String value is matched with LIKE. Pair it with the LikeParam helpers
		' to get a contains match. A plain string without wildcards behaves like an equality test.
		Try
			Dim strCmdText As String
			Dim aspParam As SqlParameter
			Dim colWhere As New List(Of String)
			strCmdText = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], " &
 "[fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"
			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Only String values take LIKE. Numbers, DBNull and other types fall through to
				' "=".
				If (TypeOf aspParam.Value Is String) Then
					colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & aspParam.ParameterName)
				Else
					colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (colWhere.Count > 0) Then
				strCmdText &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If
			Using cmSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSelect)
					daAdapter.Fill(dsDataSet, "ProductProduction")
				End Using
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Fill
	'		Fill a DataSet and add a table named "ProductProduction" to that DataSet
	'		containing the data retrieved from database.
	'		strOrderBy = Column name(s) to sort by separated by commas
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Combines FillLike filtering with the ORDER BY of FillSort. strOrderBy has the same rule
		' as there.
		Try
			Dim strCmdText As String
			Dim aspParam As SqlParameter
			Dim colWhere As New List(Of String)
			strCmdText = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], " &
 "[fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction]"
			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If (TypeOf aspParam.Value Is String) Then
					colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & aspParam.ParameterName)
				Else
					colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] = " & aspParam.ParameterName)
				End If
			Next
			If (colWhere.Count > 0) Then
				strCmdText &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If
			strCmdText &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				cmSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(cmSelect)
					daAdapter.Fill(dsDataSet, "ProductProduction")
				End Using
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Fill
	'		Fill a DataSet and add a table named "ProductProduction" to that DataSet
	'		containing the data retrieved from database.
	'		This procedure might throw an exception if SQL error occurs.
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String)
		' Loads at most the row with this product code and machine, both matched by equality.
		Try
			Dim strCmdText As String
			strCmdText = "SELECT [fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], " &
 "[fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode] FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @" &
 "fldProductProductionMachine"
			Using cmSelect As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				' AddWithValue infers NVarChar from a String, whereas the helper methods below
				' send VarChar.
				cmSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmSelect.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
				Using daAdapter As New SqlDataAdapter(cmSelect)
					daAdapter.Fill(dsDataSet, "ProductProduction")
				End Using
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Fill: Error retrieving data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

#End Region

#Region " Delete "

	' Procedure Delete (by PK)
	'		Delete a row from table "ProductProduction" by primary key.
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub Delete(ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String)
		' Opens its own connection from modGlobals, so the delete commits on its own and is not
		' part of any transaction the caller holds. A key that matches nothing deletes nothing and
		' raises no error.
		Try
			Dim strCmdText As String
			strCmdText = "DELETE FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmDelete As New SqlCommand(strCmdText, scConnection)
					cmDelete.CommandTimeout = 30
					cmDelete.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					cmDelete.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
					cmDelete.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Delete: Error deleting data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Delete
	'		Filter rows from table "ProductProduction" and delete all matching ones.
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		' With no parameters the WHERE clause is left out and every row in ProductProduction is
		' deleted. Parameter names must match column names, as in Fill.
		Try
			Dim strCmdText As String
			Dim aspParam As SqlParameter
			Dim colWhere As New List(Of String)
			strCmdText = "DELETE FROM [ProductProduction]"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				' Names are checked after the connection is opened. A bad name throws, and the
				' Using block still closes the connection.
				For Each aspParam In aspParams
					If (Not aspParam.ParameterName.StartsWith("@")) Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
					End If
					colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] = " & aspParam.ParameterName)
				Next
				If (colWhere.Count > 0) Then
					strCmdText &= " WHERE " & Join(colWhere.ToArray, " AND ")
				End If
				Using cmDelete As New SqlCommand(strCmdText, scConnection)
					cmDelete.CommandTimeout = 30
					cmDelete.Parameters.AddRange(aspParams)
					cmDelete.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Delete: Error deleting data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Delete (by PK)
	'		Delete a row from table "ProductProduction" by primary key.
	'		scConnection = Connection to the database
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String)
		' The caller owns scConnection. It must already be open, and it is neither opened nor
		' closed here. If the connection has a pending local transaction, use the overload taking
		' stTransaction, since SqlCommand will not run without it.
		Try
			Dim strCmdText As String
			strCmdText = "DELETE FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
			Using cmDelete As New SqlCommand(strCmdText, scConnection)
				cmDelete.CommandTimeout = 30
				cmDelete.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmDelete.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
				cmDelete.ExecuteNonQuery()
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Delete: Error deleting data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Delete
	'		Filter rows from table "ProductProduction" and delete all matching ones.
	'		scConnection = Connection to the database
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Same rules as the self-connecting filter Delete: no parameters means every row is
		' deleted.
		Try
			Dim strCmdText As String
			Dim aspParam As SqlParameter
			Dim colWhere As New List(Of String)
			strCmdText = "DELETE FROM [ProductProduction]"
			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] = " & aspParam.ParameterName)
			Next
			If (colWhere.Count > 0) Then
				strCmdText &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If
			Using cmDelete As New SqlCommand(strCmdText, scConnection)
				cmDelete.CommandTimeout = 30
				cmDelete.Parameters.AddRange(aspParams)
				cmDelete.ExecuteNonQuery()
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Delete: Error deleting data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Delete (by PK)
	'		Delete a row from table "ProductProduction" by primary key.
	'		scConnection = Connection to the database
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String)
		' stTransaction must belong to scConnection. The delete only becomes permanent when the
		' caller commits it.
		Try
			Dim strCmdText As String
			strCmdText = "DELETE FROM [ProductProduction] WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
			Using cmDelete As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmDelete.CommandTimeout = 30
				cmDelete.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmDelete.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
				cmDelete.ExecuteNonQuery()
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Delete: Error deleting data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

	' Procedure Delete
	'		Filter rows from table "ProductProduction" and delete all matching ones.
	'		scConnection = Connection to the database
	'		This procedure might throw an exception if error occurs.
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Runs inside the caller's transaction. An empty parameter list deletes every row within
		' that transaction.
		Try
			Dim strCmdText As String
			Dim aspParam As SqlParameter
			Dim colWhere As New List(Of String)
			strCmdText = "DELETE FROM [ProductProduction]"
			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				colWhere.Add("[" & aspParam.ParameterName.Trim("@".ToCharArray) & "] = " & aspParam.ParameterName)
			Next
			If (colWhere.Count > 0) Then
				strCmdText &= " WHERE " & Join(colWhere.ToArray, " AND ")
			End If
			Using cmDelete As New SqlCommand(strCmdText, scConnection, stTransaction)
				cmDelete.CommandTimeout = 30
				cmDelete.Parameters.AddRange(aspParams)
				cmDelete.ExecuteNonQuery()
			End Using
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.Delete: Error deleting data from table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Sub

#End Region

#Region " LookupDataRowFromTable "

	' Function LookupDataRow 
	'		Find a matching row for value(s) from a DataTable.
	'		Return DataRow containing the result if a matching row is found.
	'		Return Nothing if there's no data matching the specified value(s).
	'		This procedure might throw an exception if error occurs.
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbProductProduction.clsDtProductProduction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductProduction.clsDrProductProduction
		' Filters rows already in dtTable with DataTable.Select, and nothing is read from the
		' database. Parameters are used only for their name and value. With no parameters the
		' filter is empty and the first row of the table is returned.
		Dim colWhere As New List(Of String)
		Try
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Order matters. String and Boolean are tested before IsNumeric, which also
				' accepts numeric strings and Booleans, so "123" stays quoted as text.
				If (TypeOf aspParam.Value Is String) Then
					' Substring(1) drops only the first '@', and the rest of the name is used as
					' the column name. Quotes are doubled for the filter syntax, so O'Neil becomes
					' 'O''Neil'.
					colWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
				ElseIf (TypeOf aspParam.Value Is Boolean) Then
					' CStr of a Boolean gives True or False, which the filter syntax accepts as
					' literals.
					colWhere.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
				ElseIf (TypeOf aspParam.Value Is DateTime) Then
					colWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf (IsNumeric(aspParam.Value)) Then
					' Invariant culture keeps the decimal point, so 12.5 is written as 12.5 and
					' not 12,5 on a machine with a comma separator.
					colWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf (TypeOf aspParam.Value Is Guid) Then
					colWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
				Else
					' A DBNull value ends up here, and a value of Nothing fails on GetType. Both
					' reach the caller as an ApplicationException.
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim drWhere As clsDbProductProduction.clsDrProductProduction()
			drWhere = CType(dtTable.Select(String.Join(" AND ", colWhere.ToArray)), clsDbProductProduction.clsDrProductProduction())
			If (drWhere Is Nothing OrElse drWhere.Length = 0) Then
				Return Nothing
			Else
				' Only the first match is returned, even if several rows qualify.
				Return drWhere(0)
			End If
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.LookupDataRowFromTable: Error filtering data in table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Function

#End Region

#Region " LookupDataTableFromTable "

	' Function LookupDataTable 
	'		Find all matching rows for value(s) from a DataTable and return those rows
	'		in a new DataTable. 
	' 		Return DataTable containing the result if at least one matching row is found.
	'		Return an empty DataTable if there's no data matching the specified value(s).
	'		This procedure might throw an exception if error occurs.
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbProductProduction.clsDtProductProduction, ByVal ParamArray aspParams() As SqlParameter) As clsDbProductProduction.clsDtProductProduction
		' Same filter rules as LookupDataRowFromTable, but all matches are copied into a new table
		' and dtTable itself is not changed. No parameters copies every row.
		Dim colWhere As New List(Of String)
		Try
			Dim dtReturn As New clsDbProductProduction.clsDtProductProduction()
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If (Not aspParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If (TypeOf aspParam.Value Is String) Then
					colWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
				ElseIf (TypeOf aspParam.Value Is Boolean) Then
					colWhere.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
				ElseIf (TypeOf aspParam.Value Is DateTime) Then
					colWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf (IsNumeric(aspParam.Value)) Then
					colWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf (TypeOf aspParam.Value Is Guid) Then
					colWhere.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim drWhere As clsDbProductProduction.clsDrProductProduction()
			Dim dr As clsDbProductProduction.clsDrProductProduction
			drWhere = CType(dtTable.Select(String.Join(" AND ", colWhere.ToArray)), clsDbProductProduction.clsDrProductProduction())
			If (Not drWhere Is Nothing) Then
				For Each dr In drWhere
					' ImportRow copies values and RowState, so imported rows keep their added or
					' modified state.
					dtReturn.ImportRow(dr)
				Next
			End If
			Return dtReturn
		Catch threadAbortException As System.Threading.ThreadAbortException
			Throw
		Catch excp As Exception
			Throw New ApplicationException("clsDbProductProduction.LookupDataTableFromTable: Error filtering data in table ""ProductProduction"": " & excp.Message, excp)
		End Try
	End Function

#End Region

#Region " Helper Methods "

	''' <summary>
	''' A Nothing value is not turned into DBNull here, unlike the Money helpers below.
	''' </summary>
	Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
		Return New SqlParameter() With { _
			.ParameterName = "@fldProductCode", _
			.SqlDbType = SqlDbType.VarChar, _
			.Value = strfldProductCode _
		}
	End Function

	''' <summary>
	''' Wraps the value in % for a contains match and escapes %, _ and [ as [%], [_] and [[] so
	''' they match themselves. For example, "A%1" becomes "%A[%]1%". strfldProductCode must not
	''' be Nothing, or Replace throws.
	''' </summary>
	Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
		Return New SqlParameter() With { _
			.ParameterName = "@fldProductCode", _
			.SqlDbType = SqlDbType.VarChar, _
			.Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%" _
		}
	End Function

	Friend Shared Function ParamfldProductProductionMachine(ByVal strfldProductProductionMachine As String) As SqlParameter
		Return New SqlParameter() With { _
			.ParameterName = "@fldProductProductionMachine", _
			.SqlDbType = SqlDbType.VarChar, _
			.Value = strfldProductProductionMachine _
		}
	End Function

	''' <summary>
	''' Same wrapping and escaping as LikeParamfldProductCode.
	''' </summary>
	Friend Shared Function LikeParamfldProductProductionMachine(ByVal strfldProductProductionMachine As String) As SqlParameter
		Return New SqlParameter() With { _
			.ParameterName = "@fldProductProductionMachine", _
			.SqlDbType = SqlDbType.VarChar, _
			.Value = "%" & EscapeLikeWildcards(strfldProductProductionMachine) & "%" _
		}
	End Function

	''' <summary>
	''' An empty Nullable becomes DBNull, so the parameter is sent as SQL NULL. Money holds four
	''' decimal places.
	''' </summary>
	Friend Shared Function ParamfldProductProductionPackedQTY(ByVal decfldProductProductionPackedQTY As System.Nullable(Of Decimal)) As SqlParameter
		Dim spReturn As New SqlParameter()
		spReturn.ParameterName = "@fldProductProductionPackedQTY"
		spReturn.SqlDbType = SqlDbType.Money
		If (decfldProductProductionPackedQTY.HasValue = False) Then
			spReturn.Value = DBNull.Value
		Else
			spReturn.Value = decfldProductProductionPackedQTY
		End If
		Return spReturn
	End Function

	''' <summary>
	''' Same null handling and Money type as ParamfldProductProductionPackedQTY.
	''' </summary>
	Friend Shared Function ParamfldProductProductionPackedWeight(ByVal decfldProductProductionPackedWeight As System.Nullable(Of Decimal)) As SqlParameter
		Dim spReturn As New SqlParameter()
		spReturn.ParameterName = "@fldProductProductionPackedWeight"
		spReturn.SqlDbType = SqlDbType.Money
		If (decfldProductProductionPackedWeight.HasValue = False) Then
			spReturn.Value = DBNull.Value
		Else
			spReturn.Value = decfldProductProductionPackedWeight
		End If
		Return spReturn
	End Function

	''' <summary>
	''' Same null handling and Money type as ParamfldProductProductionPackedQTY.
	''' </summary>
	Friend Shared Function ParamfldProductProductionPackets(ByVal decfldProductProductionPackets As System.Nullable(Of Decimal)) As SqlParameter
		Dim spReturn As New SqlParameter()
		spReturn.ParameterName = "@fldProductProductionPackets"
		spReturn.SqlDbType = SqlDbType.Money
		If (decfldProductProductionPackets.HasValue = False) Then
			spReturn.Value = DBNull.Value
		Else
			spReturn.Value = decfldProductProductionPackets
		End If
		Return spReturn
	End Function

#End Region

End Class
