' Reads rows of the ProductRetailSpecial table into the typed clsDtProductRetailSpecial table or
' clsDsProductRetailSpecial set. Every method selects the same 13 columns. Each then may add a
' WHERE clause built from caller parameters, and may add an ORDER BY clause vetted by
' CheckOrderBy. It then opens its own connection from Connection.PcsConnectionString, fills the
' result and disposes the connection, command and adapter before returning. No state is kept
' between calls. Apart from thread aborts, failures reach the caller as an ApplicationException
' that wraps the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetailSpecial

#Region " Generated Code "

	''' <summary>
	''' Filters by exact equality. Each parameter's name, minus its '@', is taken as a column name,
	''' so names must match the selected columns. With no parameters the whole table is returned.
	''' </summary>
	Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetailSpecial
		Try
			Dim strSQL As String
			' Holds one "[column] = @name" condition per parameter, in the order the parameters
			' were passed.
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			' Example: @fldProductCode = "A1" and @fldProductRetailSpecialCompanyID = 5 give WHERE
			' [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] =
			' @fldProductRetailSpecialCompanyID.
			For Each spParam As SqlParameter In aspParams
				' This throw sits inside the Try, so the general Catch below wraps it again. The
				' caller gets an ApplicationException whose InnerException carries this message.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends of the name. Only the bracketed column text
				' comes from the name, and the value itself travels as a bound parameter.
				asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			Next
			' Conditions are joined only with AND. With an empty parameter array nothing is added
			' and every row is read.
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")

			' A new connection is opened per call. The Using blocks dispose it even when Fill
			' throws.
			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					' Timeout is in seconds. A longer query fails here and reaches the caller
					' wrapped as ApplicationException.
					sqlCmd.CommandTimeout = 30
					' Binds the same SqlParameter objects whose names were written into the SQL
					' text, so each placeholder has a matching value.
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataTable = New clsDtProductRetailSpecial
						' The return variable is created just before Fill. If Fill throws, control
						' goes to the Catch and no partly filled table is returned.
						sqlDa.Fill(GetDataTable)
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort keeps its own type and is not wrapped like
			' other errors.
			Throw
		Catch ex As Exception
			' Wraps any other failure, keeping the original as InnerException and appending its
			' message.
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same filtering as the ParamArray GetDataTable, with strOrderBy placed after the WHERE
	''' clause. strOrderBy is required because ORDER BY is always appended.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetailSpecial
		Try
			Dim strSQL As String
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			Next
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")
			' CheckOrderBy either returns strOrderBy unchanged or throws ArgumentException. That
			' exception is caught below and wrapped, so no connection is opened for a bad sort.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataTableSort = New clsDtProductRetailSpecial
						sqlDa.Fill(GetDataTableSort)
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Like the ParamArray GetDataTable, except string-valued parameters are matched with LIKE. The
	''' caller puts any wildcards in the value itself.
	''' </summary>
	Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetailSpecial
		Try
			Dim strSQL As String
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only the runtime type of Value decides the operator. A Value of Nothing or
				' DBNull is not a String, so it gets "=".
				If TypeOf spParam.Value Is String Then
					' Example: @fldProductCode with Value "AB%" gives [fldProductCode] LIKE
					' @fldProductCode, matching codes that start with AB. Without a wildcard LIKE
					' acts as an equality test.
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, dates and booleans, such as a Long company ID, keep exact equality.
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If
			Next
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataTableLike = New clsDtProductRetailSpecial
						sqlDa.Fill(GetDataTableLike)
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
	''' GetDataTableSort.
	''' </summary>
	Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductRetailSpecial
		Try
			Dim strSQL As String
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If
			Next
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")
			' The sort is appended after the WHERE clause, or straight after the table name when
			' no parameters were given.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataTableLikeSort = New clsDtProductRetailSpecial
						sqlDa.Fill(GetDataTableLikeSort)
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Fixed filter on product code and company ID. It returns every row that matches both values,
	''' which may be none.
	''' </summary>
	Friend Shared Overloads Function GetDataTable(ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDtProductRetailSpecial
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecial" & _
			 "StartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductReta" & _
			 "ilSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [P" & _
			 "roductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductR" & _
			 "etailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldPro" & _
			 "ductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecia" & _
			 "lCompanyID"

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET type: the String becomes
					' nvarchar and the Long becomes bigint. A Nothing code reaches the
					' AddWithValue call as Nothing.
					sqlCmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					sqlCmd.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataTable = New clsDtProductRetailSpecial
						sqlDa.Fill(GetDataTable)
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same fixed two-column filter as the typed GetDataTable overload, sorted by a validated
	''' strOrderBy.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDtProductRetailSpecial
		Try
			' CheckOrderBy runs while the string is being built, so an invalid sort throws before
			' any connection is opened.
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecial" & _
			 "StartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductReta" & _
			 "ilSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [P" & _
			 "roductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductR" & _
			 "etailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldPro" & _
			 "ductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecia" & _
			 "lCompanyID ORDER BY " & CheckOrderBy(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					sqlCmd.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataTableSort = New clsDtProductRetailSpecial
						sqlDa.Fill(GetDataTableSort)
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Loads the entire table, unfiltered and unsorted, into a new typed DataSet.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsProductRetailSpecial
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecial" & _
			 "StartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductReta" & _
			 "ilSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [P" & _
			 "roductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductR" & _
			 "etailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataSet = New clsDsProductRetailSpecial
						' Fill with a source table name puts the rows into the DataSet table named
						' "ProductRetailSpecial", creating that table if the set lacks it.
						sqlDa.Fill(GetDataSet, "ProductRetailSpecial")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Whole table, ordered by a sort expression that CheckOrderBy must accept.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecial" & _
			 "StartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductReta" & _
			 "ilSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [P" & _
			 "roductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductR" & _
			 "etailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] ORDER BY " & _
			 CheckOrderBy(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataSetSort = New clsDsProductRetailSpecial
						sqlDa.Fill(GetDataSetSort, "ProductRetailSpecial")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same equality filtering as the ParamArray GetDataTable, but the rows go into the DataSet. A
	''' call with no arguments resolves to the parameterless GetDataSet, which returns the same
	''' rows.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			Next
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataSet = New clsDsProductRetailSpecial
						sqlDa.Fill(GetDataSet, "ProductRetailSpecial")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Equality filter plus a required sort. Called with only strOrderBy, it resolves to the
	''' single-argument GetDataSetSort.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			Next
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataSetSort = New clsDsProductRetailSpecial
						sqlDa.Fill(GetDataSetSort, "ProductRetailSpecial")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' DataSet counterpart of GetDataTableLike: string values use LIKE and all others use "=".
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If
			Next
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataSetLike = New clsDsProductRetailSpecial
						sqlDa.Fill(GetDataSetLike, "ProductRetailSpecial")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' DataSet counterpart of GetDataTableLikeSort. Filtering happens first, then the ORDER BY, and
	''' both end up in one SQL statement.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String
			Dim asSql As New System.Collections.Generic.List(Of String)
			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate]," & _
			 " [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent]," & _
			 " [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost]," & _
			 " [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [" & _
			 "ProductRetailSpecial]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
				Else
					asSql.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
				End If
			Next
			If asSql.Count > 0 Then strSQL &= " WHERE " & Join(asSql.ToArray, " AND ")
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSQL, sqlConn)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDa As New SqlDataAdapter(sqlCmd)
						GetDataSetLikeSort = New clsDsProductRetailSpecial
						sqlDa.Fill(GetDataSetLikeSort, "ProductRetailSpecial")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table """ & _
			 "ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

#End Region

	' Accepts only a comma-separated list of the table's columns, each optionally followed by ASC or DESC.
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' These are the only names accepted in a sort. They match the 13 selected columns, so a
		' column added to the SELECT lists must also be added here to become sortable.
		Dim asColumns() As String = {"fldProductCode", "fldProductRetailSpecialCompanyID", "fldProductRetailSpecialStartDate", _
		 "fldProductRetailSpecialEndDate", "fldProductRetailSpecialPrice", "fldProductRetailSpecialDateDependent", _
		 "fldProductRetailSpecialActive", "fldProductRetailSpecialCost", "ProductRetailNormalPrice", "ProductRetailNormalCost", _
		 "ProductRetailSpecialPrice", "ProductRetailSpecialCost", "ProductRetailSpecialModified"}
		' Nothing and "" are rejected outright, because every caller appends " ORDER BY " and
		' needs a column after it.
		If String.IsNullOrEmpty(strOrderBy) Then
			Throw New ArgumentException("Sort expression is empty.")
		End If
		' Each comma-separated part is checked on its own. A trailing comma, as in
		' "fldProductCode,", leaves an empty part with zero words, which fails.
		For Each strPart As String In strOrderBy.Split(","c)
			' Runs of spaces collapse because empty entries are dropped. Tabs are not separators,
			' so "fldProductCode\tDESC" is one word and fails the column lookup.
			Dim asWords() As String = strPart.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
			' A part must be a column alone or a column plus one direction. "fldProductCode DESC
			' X" has three words and is rejected.
			Dim blnValid As Boolean = asWords.Length >= 1 AndAlso asWords.Length <= 2
			If blnValid Then
				Dim strColumn As String = asWords(0)
				' Brackets are removed only for the lookup. "[]" has length 2, stays as is, and
				' fails.
				If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
					strColumn = strColumn.Substring(1, strColumn.Length - 2)
				End If
				' The column lookup ignores case, so "FLDPRODUCTCODE" passes.
				blnValid = asColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase)
				If blnValid AndAlso asWords.Length = 2 Then
					' The second word may only be ASC or DESC, in any case.
					blnValid = String.Equals(asWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
					 String.Equals(asWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
				End If
			End If
			If Not blnValid Then
				' The message repeats the whole sort expression, not just the failing part.
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
		Next
		' Returns the caller's text unchanged, including brackets and spacing. "[fldProductCode]
		' desc, ProductRetailSpecialPrice" passes both parts and is placed into the SQL exactly as
		' given.
		Return strOrderBy
	End Function

End Class
