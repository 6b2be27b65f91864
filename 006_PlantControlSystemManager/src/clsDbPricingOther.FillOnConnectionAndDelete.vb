Imports System.Data.sqlClient

Partial Friend NotInheritable Class clsDbPricingOther

#Region "Methods"

#Region "Reads"

	'******************************************************************************
	' Fills PricingOther table.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 dsDataSet		 - Dataset to contain data
	'	 scConnection - SqlConnection 
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			'*** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				' This exception is raised inside the Try block, so the general Catch below wraps
				' it again. The caller sees the "Error retrieving data" message with this text
				' appended and this exception as InnerException.
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' The parameter name doubles as the column name. "@fldSpecieCode" becomes
				' "[fldSpecieCode] = @fldSpecieCode", so every name must be "@" plus a real
				' PricingOther column. Trim removes "@" from both ends of the name.
				Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
			Next
			' With no filter parameters no WHERE clause is added, so the whole PricingOther table
			' is read.
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				' CommandTimeout is in seconds. A query running longer than 30 seconds raises a
				' SqlException, which is wrapped below.
				scCommand.CommandTimeout = 30
				' The caller's SqlParameter objects are added to this command's collection as they
				' are. A SqlParameter may belong to only one command's collection, so reusing the
				' same instances in another command call fails.
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' Fill opens a closed connection and closes it again, and it leaves an open
					' connection open. Rows are added to the "PricingOther" table of the DataSet.
					' Without a primary key on that table, calling this twice with the same
					' DataSet gives duplicate rows.
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so that an aborting thread is not turned
			' into an ApplicationException.
			Throw
		Catch exError As Exception
			' Every other failure reaches the caller as an ApplicationException with the original
			' exception, often a SqlException, kept as InnerException. The message text names Fill
			' for every read overload.
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table and sorts by given expression.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	' dsDataSet - Dataset to contain data
	' strOrderBy - Order by SQL expression
	' scConnection - SqlConnection 
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			'*** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
			Next
			' The WHERE clause has to be built before ORDER BY is appended, because SQL requires
			' that order. strOrderBy is inserted as raw SQL and must be a valid ORDER BY list such
			' as "[fldPricingOtherDescription] DESC".
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If
			'*** Order by clause
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table using filter values treated as 'Like' conditions
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 dsDataSet		 - Dataset to contain data
	'	 scConnection - SqlConnection 
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			'*** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' Only String values become LIKE conditions, so the caller must put the wildcards
				' ("%" or "_") into the value itself. For example, "PO%" matches codes starting
				' with PO. A string with no wildcard matches about as an equality would. Values of
				' any other type, including Nothing and DBNull, fall through to "=".
				If TypeOf Param.Value Is String Then
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
				Else
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
				End If
			Next
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table using filter values treated as 'Like' conditions,
	' then sorts by given expression.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	' dsDataSet - Dataset to contain data
	' strOrderBy - Order by SQL expression
	' scConnection - SqlConnection 
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			'*** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				If TypeOf Param.Value Is String Then
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
				Else
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
				End If
			Next
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If
			'*** Order by clause
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 dsDataSet		 - Dataset to contain data
	'	 scConnection - SqlConnection 
	'	 strfldPricingOtherCode		 -  [Code]
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal strfldPricingOtherCode As String)

		Try

			Dim strSQL As String

			' *** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]" _
			 & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				'*** Add parameters to the Command
				scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table and sorts by given expression.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	' dsDataSet - Dataset to contain data
	' strOrderBy - Order by SQL expression
	' scConnection - SqlConnection 
	'	 strfldPricingOtherCode		 -  [Code]
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String)

		Try

			Dim strSQL As String

			' *** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]" _
			 & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode ORDER BY " & OrderByTerm(strOrderBy)

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				' The code filter is applied before the sort. At most one code is returned unless
				' fldPricingOtherCode is not unique, so strOrderBy only matters for duplicates.
				scCommand.CommandTimeout = 30
				'*** Add parameters to the Command
				scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table by transaction
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 dsDataSet		 - Dataset to contain data
	'	 scConnection - SqlConnection 
	' stTransaction - SQL Transaction
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction)

		Try

			Dim strSQL As String

			' *** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table and sorts by given expression.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	' dsDataSet - Dataset to contain data
	' strOrderBy - Order by SQL expression
	' scConnection - SqlConnection 
	'	 stTransaction - SQL Transaction
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try

			Dim strSQL As String

			' *** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther] ORDER BY " & OrderByTerm(strOrderBy)

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table using filter values
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 dsDataSet		 - Dataset to contain data
	'	 scConnection - SqlConnection 
	'	 stTransaction - SQL Transaction
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			'*** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
			Next
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table using filter values and sorts by given expression.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	' dsDataSet - Dataset to contain data
	' strOrderBy - Order by SQL expression
	' scConnection - SqlConnection 
	'	 stTransaction - SQL Transaction
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			' *** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
			Next
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If
			'*** Order by clause
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table using filter values treated as 'Like' conditions
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 dsDataSet		 - Dataset to contain data
	'	 scConnection - SqlConnection 
	'	 stTransaction - SqlTransaction
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			'*** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				' Inside the transaction, strings still turn into LIKE and other values into "=".
				' Wildcards must be part of the string values.
				If TypeOf Param.Value Is String Then
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
				Else
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
				End If
			Next
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table using filter values treated as 'Like' conditions,
	' then sorts by given expression.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	' dsDataSet - Dataset to contain data
	' strOrderBy - Order by SQL expression
	' scConnection - SqlConnection 
	'	 stTransaction - SqlTransaction
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			'*** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]"
			'*** Add filter/parameters
			For Each Param In aspParams
				' Names are checked before any SQL is sent. One bad name aborts the whole read,
				' including the ORDER BY step.
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				If TypeOf Param.Value Is String Then
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & Param.ParameterName)
				Else
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
				End If
			Next
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If
			'*** Order by clause
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Fills PricingOther table
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 dsDataSet		 - Dataset to contain data
	'	 scConnection - SqlConnection 
	'	 stTransaction - SQL Transaction
	'	 strfldPricingOtherCode		 -  [Code]
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal strfldPricingOtherCode As String)

		Try

			Dim strSQL As String

			' *** Select command
			strSQL = "SELECT [fldPricingOtherCode], [fldPricingOtherDescription], " _
			 & "[fldPricingOtherActive], [fldSpecieCode] " _
			 & "FROM [PricingOther]" _
			 & " WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			'*** Configure Command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				'*** Add parameters to the Command
				scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

				'*** Configure and execute DataAdapter
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "PricingOther")
				End Using
			End Using

		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Fill: Error retrieving data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

#End Region

#Region "Deletes"

	'******************************************************************************
	' Deletes record from PricingOther table.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 strfldPricingOtherCode		 -  [Code]
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Delete(ByVal strfldPricingOtherCode As String)

		Try

			Dim strSQL As String

			' *** Delete command
			strSQL = "DELETE FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			' *** Configure command object
			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				' This overload uses its own new connection from Connection.PcsConnectionString.
				' The delete commits on its own and never joins a transaction the caller holds.
				scConnection.Open()
				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					' *** Add command parameters
					scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

					'*** Execute command
					scCommand.ExecuteNonQuery()

				End Using
				' The connection is closed only on success. If an exception occurs, disposal at
				' End Using closes it.
				scConnection.Close()
			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Delete: Error deleting data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Deletes record(s) from PricingOther table
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 aspParams		 - 'key=value' pairs for WHERE clause. Pass as
	'	 'new SqlParameter("@NAME", Value)'. Can be longer than 1 item. Can be Nothing.
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			' *** Delete command
			strSQL = "DELETE FROM [PricingOther]"

			' *** Configure command object
			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				' The connection is opened before the filter is built. A parameter name without
				' "@" therefore throws after Open, and the Using block still closes the
				' connection.
				scConnection.Open()

				' *** Add filter/parameters
				For Each Param In aspParams
					' Names are checked inside the loop, so the statement is never executed with a
					' partly built WHERE clause. The first bad name stops the delete before any
					' row is touched.
					If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
					Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
				Next
				' With no parameters no WHERE clause is added, so the statement deletes every row
				' in PricingOther. Filters passed together are joined with AND.
				If Params.Count > 0 Then
					'*** Add parameters to SQL string
					strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
				End If

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' *** Add command parameters
					scCommand.Parameters.AddRange(aspParams)

					'*** Execute command
					scCommand.ExecuteNonQuery()

				End Using
				scConnection.Close()
			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Delete: Error deleting data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Deletes record from PricingOther table.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 scConnection - SqlConnection 
	'	 strfldPricingOtherCode		 -  [Code]
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String)

		Try

			Dim strSQL As String

			' *** Delete command
			strSQL = "DELETE FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			' *** Configure command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				' ExecuteNonQuery does not open the connection, so scConnection must already be
				' open. If a transaction is pending on it, use the overload that takes the
				' transaction, or the command is rejected.
				scCommand.CommandTimeout = 30
				' *** Add command parameters
				scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

				'*** Execute command
				scCommand.ExecuteNonQuery()

			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Delete: Error deleting data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Deletes record(s) from PricingOther table
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 scConnection - SqlConnection 
	' aspParams - 'key=value' pairs for WHERE clause. Pass as
	'	 'new SqlParameter("@NAME", Value)'. Can be longer than 1 item. Can be Nothing.
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String
			Dim Param As SqlParameter
			Dim Params As New List(Of String)

			' *** Delete command
			strSQL = "DELETE FROM [PricingOther]"

			' *** Add filter/parameters
			For Each Param In aspParams
				' The same rule applies here: a bad name throws before ExecuteNonQuery, so nothing
				' is deleted.
				If Not Param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
				Params.Add("[" & Param.ParameterName.Trim(New Char() {"@"}) & "] = " & Param.ParameterName)
			Next
			' An empty parameter list leaves the DELETE without a WHERE clause and removes every
			' row in PricingOther on the supplied connection.
			If Params.Count > 0 Then
				'*** Add parameters to SQL string
				strSQL &= " WHERE " & Join(Params.ToArray, " AND ")
			End If

			' *** Configure command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)

				' scConnection must already be open, and it stays open afterwards. If a
				' transaction is pending on this connection, this command has none attached and
				' ADO.NET rejects it.
				scCommand.CommandTimeout = 30
				' *** Add command parameters
				scCommand.Parameters.AddRange(aspParams)

				'*** Execute command
				scCommand.ExecuteNonQuery()

			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Delete: Error deleting data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

	'******************************************************************************
	' Deletes record from PricingOther table by transaction.
	'
	' Returns:
	'	 Nothing
	' Parameters:
	'	 scConnection - SqlConnection 
	'	 stTransaction - SQL Transaction 
	'	 strfldPricingOtherCode		 -  [Code]
	'
	' Notes:
	'
	'******************************************************************************
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
			ByVal strfldPricingOtherCode As String)

		Try

			Dim strSQL As String

			' *** Delete command
			strSQL = "DELETE FROM [PricingOther] WHERE [fldPricingOtherCode] = @fldPricingOtherCode"

			' *** Configure command object
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 30
				' *** Add command parameters
				scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

				'*** Execute command
				scCommand.ExecuteNonQuery()

			End Using
		Catch exError As Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbPricingOther.Delete: Error deleting data from table ""PricingOther"": " & exError.Message, exError)
		End Try
	End Sub

#End Region

#End Region

End Class
