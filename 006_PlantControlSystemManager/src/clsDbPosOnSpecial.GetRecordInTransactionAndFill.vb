' Reads rows of the PosOnSpecial table, always selecting the same seven columns, either into a new
' clsDsPosOnSpecial (GetRecord, GetRecordLike) or into a DataSet the caller supplies (Fill and its
' Sort and Like variants). The GetRecord family runs on the caller's connection and optional
' transaction. The Fill overloads either open their own connection from
' modGlobals.Connection.PcsConnectionString or use a passed connection with no transaction.
' Overloads taking SqlParameter arrays turn each parameter name, minus its '@', into a column test
' joined with AND, and the Like variants use LIKE for string values. Sort variants pass the order
' text through CheckOrderBy and OrderByTerm, and every failure except a thread abort is rewrapped
' in an ApplicationException.
Partial Friend NotInheritable Class clsDbPosOnSpecial


#Region " Subroutines & Functions "
	
	#Region " SELECT Records "
	
	''' <summary>
	''' Read one record from [PosOnSpecial]
	''' </summary>
	''' <param name="scConnection">A valid SQL Connection</param>
	''' <param name="stTransaction">[Optional] Instance of a transaction object, to execute against</param>
	''' <param name="intID">[Primary Key] 4-byte signed integer</param>
	''' <returns>DataSet of records</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer) As clsDsPosOnSpecial

		Dim dsPosOnSpecial As clsDsPosOnSpecial
		Dim strSQL As String
		
		Try
			' The ID is compared through the @ID parameter, so the value is never spliced into the
			' SQL text.
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial] WHERE [ID] = @ID"
		
			' The command joins stTransaction. If the connection has a pending local transaction,
			' SqlClient requires that same transaction here, so Nothing works only when none is
			' pending. DataAdapter.Fill opens a closed connection and closes it afterwards, but
			' leaves an already open one open.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
			
				' Thirty seconds per query; a slower query raises a timeout SqlException, which
				' the handler below wraps.
				scCommand.CommandTimeout = 30
				' AddWithValue infers SqlDbType.Int from the Integer argument, so the ID is sent
				' as a typed value.
				scCommand.Parameters.AddWithValue("@ID", intID)
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					' A fresh DataSet is created on every call, so the result holds only this
					' query's rows. When no row has the given ID, its PosOnSpecial table holds no
					' rows.
					dsPosOnSpecial = New clsDsPosOnSpecial
					sdaPosOnSpecial.Fill(dsPosOnSpecial, "PosOnSpecial")
				End Using
			End Using
		
		Catch Threads As Threading.ThreadAbortException
			' A thread abort is rethrown untouched so the general handler below does not turn it
			' into an ApplicationException.
			Throw
		Catch Excep As Exception
			' Other failures, including SQL errors and timeouts, are rewrapped with a method
			' prefix and the original message, and the original stays as InnerException so callers
			' can still inspect the SqlException.
			Throw New ApplicationException("clsDbPosOnSpecial.GetRecord: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try

		' Reached only after Fill succeeded, so a caller never receives Nothing from this
		' function.
		Return dsPosOnSpecial

	End Function 'GetRecord
	
	''' <summary>
	''' Read records from [PosOnSpecial] with user defined WHERE clause and parameters
	''' </summary>
	''' <param name="scConnection">A valid SQL Connection</param>
	''' <param name="stTransaction">[Optional] Instance of a transaction object, to execute against</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	''' <returns>DataSet of records</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPosOnSpecial

		Dim strSQL As String
		Dim dsPosOnSpecial As clsDsPosOnSpecial
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
		
			' Each parameter contributes one test, and its name doubles as the column name:
			' '@ProductCode' yields '[ProductCode] = @ProductCode'. Tests appear in the order the
			' arguments were passed.
			For Each spParam In aspParams
			
				' A name without '@' is rejected here. That ApplicationException is caught by the
				' handler below and wrapped again, so callers see the 'Error retrieving data'
				' prefix before this text.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips '@' characters from both ends of the name, not only the first one,
				' before the result is bracketed as a column name.
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			
			Next spParam
		
			' With no parameters the list stays empty and no WHERE is added, so the query returns
			' every row of the table.
			If strWhere.Count > 0 Then
				' For example, @ProductCode and @Enabled give ' WHERE [ProductCode] = @ProductCode
				' AND [Enabled] = @Enabled'.
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
			
				scCommand.CommandTimeout = 30
				' The caller's own SqlParameter objects are added to this command. SqlClient
				' rejects a parameter still held by another command's collection, so each call
				' needs its own parameter instances.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					dsPosOnSpecial = New clsDsPosOnSpecial
					sdaPosOnSpecial.Fill(dsPosOnSpecial, "PosOnSpecial")
				End Using
			End Using
		
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.GetRecord: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try

		Return dsPosOnSpecial

	End Function 'GetRecord
	
	''' <summary>
	''' Read records from [PosOnSpecial] with user defined WHERE clause and parameters, using Like operator
	''' </summary>
	''' <param name="scConnection">A valid SQL Connection</param>
	''' <param name="stTransaction">[Optional] Instance of a transaction object, to execute against</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	''' <returns>DataSet of records</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsPosOnSpecial

		Dim strSQL As String
		Dim dsPosOnSpecial As clsDsPosOnSpecial
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
		
			For Each spParam In aspParams
			
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only parameters whose Value is a String use LIKE, and the value is passed as is,
				' so wildcards must come from the caller. For example, a Value of 'AB%' on
				' @ProductCode matches codes starting with AB, while 'AB' alone matches only 'AB'.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, dates, booleans and DBNull fall back to '='. Under SQL Server's
					' default ANSI_NULLS setting, a DBNull value compared with '=' matches no
					' rows.
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			
			Next spParam
		
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
			
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					dsPosOnSpecial = New clsDsPosOnSpecial
					sdaPosOnSpecial.Fill(dsPosOnSpecial, "PosOnSpecial")
				End Using
			End Using
		
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.GetRecord: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try

		Return dsPosOnSpecial

	End Function 'GetRecordLike
	
	#End Region
	
	#Region " Fill DataSet "
	
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
	    
		Dim strSQL As String
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			' This overload owns its connection: it is built from the shared connection string and
			' disposed by Using even when Fill throws.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
					scCommand.CommandTimeout = 30
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						' Rows go into the table named PosOnSpecial in the caller's DataSet. Fill
						' creates that table if it is absent and otherwise adds to it. Rows are
						' refreshed in place only where the table has a primary key, so calling
						' twice without clearing can duplicate rows.
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using
				
				' Explicit Close on the success path; on the exception path the Using's Dispose
				' closes the connection instead.
				scConnection.Close()
			End Using

		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'Fill
    
	''' <summary>
	''' Unfiltered read like Fill(dsDataSet), but sorted. strOrderBy goes through CheckOrderBy
	''' before any SQL is built, so an exception from it is wrapped below and no query runs.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    
		Dim strSQL As String

		Try
			CheckOrderBy(strOrderBy)
			' OrderByTerm supplies the text after ORDER BY. It is concatenated into the SQL rather
			' than parameterised, because SQL Server does not accept column names as parameter
			' values.
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial] ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try

	End Sub 'FillSort
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table, with user defined WHERE clause and parameters
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
	    
		Dim strSQL As String
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			' Same equality tests as the parameter overload of GetRecord, built here for a DataSet
			' the caller owns.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam
			
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			
			' The WHERE text is complete before the connection opens, so a bad parameter name
			' fails without touching the database.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
					scCommand.CommandTimeout = 30
					' Names in the SQL text and in this collection must match exactly; otherwise
					' SQL Server reports an undeclared variable, which surfaces as the wrapped
					' ApplicationException.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using
				
				scConnection.Close()
			End Using

		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'Fill
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table, with user defined WHERE clause, parameters and sort order
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="strOrderBy">Column Name(s) to sort by</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
	    
		Dim strSQL As String
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			' The order text is checked first, even before the parameter names, so a rejected
			' order stops the call before the WHERE is built.
			CheckOrderBy(strOrderBy)
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam
			
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' ORDER BY is appended after the optional WHERE, as SQL requires. With no parameters,
			' the text becomes 'SELECT ... FROM [PosOnSpecial] ORDER BY ' followed by
			' OrderByTerm's result.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using
				
				scConnection.Close()
			End Using

		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'FillSort
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table, with user defined WHERE clause and parameters using Like operator
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
	    
		Dim strSQL As String
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values become LIKE tests and others '='. For example, @ProductCode = 'X%'
				' with @Enabled = True gives '[ProductCode] LIKE @ProductCode AND [Enabled] =
				' @Enabled'.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			
			' Same self-owned connection pattern as the other Fill overloads, opened only after
			' the clause list is built.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using
				
				scConnection.Close()
			End Using

		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'FillLike
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table, with user defined WHERE clause and parameters using Like operator
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="strOrderBy">Column Name(s) to sort by</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
	    
		Dim strSQL As String
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			' Unlike FillLike, this checks the sort text before looking at any parameter.
			CheckOrderBy(strOrderBy)
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The choice of LIKE or '=' is made once per parameter from the runtime type of
				' its Value, so Nothing or DBNull in a string column still gets '='.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Sorting applies after both the LIKE and equality filters. An empty parameter list
			' sorts the whole table.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using
				
				scConnection.Close()
			End Using

		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'FillLikeSort
    
	''' <summary>
	''' Fill dataset with record from the PosOnSpecial table, with primary key
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="intID">4-byte signed integer</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intID As Integer)
	    
		Dim strSQL As String
		
		Try
			' Single-ID read into the caller's DataSet. Unlike GetRecord(…, intID), it opens its
			' own connection and takes no transaction.
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial] WHERE [ID] = @ID"
			
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
		
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
					scCommand.CommandTimeout = 30
					' Same Int-typed @ID parameter as GetRecord, so the comparison uses the
					' column's integer type.
					scCommand.Parameters.AddWithValue("@ID", intID)
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using
				
				scConnection.Close()
			End Using

		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'Fill
    
	''' <summary>
	''' Filters on ID and then sorts. The ORDER BY changes the output only if more than one row
	''' shares that ID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intID As Integer)
    
		Dim strSQL As String

		Try
			CheckOrderBy(strOrderBy)
			' WHERE must precede ORDER BY, which is why the sort term is concatenated after the
			' fixed ID test.
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial] WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@ID", intID)
					Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
						sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try

	End Sub 'FillSort
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="scConnection">A valid SQL Connection</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
	    
		Dim strSQL As String
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			' No transaction is attached, so this fails if scConnection has a pending local
			' transaction. A closed connection is opened and closed again by Fill, and an open one
			' stays open.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
				scCommand.CommandTimeout = 30
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
				End Using
			End Using
				
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'Fill
    
	''' <summary>
	''' Caller-connection counterpart of FillSort(dsDataSet, strOrderBy), with the same CheckOrderBy
	''' step and the same transaction rule as Fill(dsDataSet, scConnection).
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
    
		Dim strSQL As String

		Try
			CheckOrderBy(strOrderBy)
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial] ORDER BY " & OrderByTerm(strOrderBy)

			' The caller owns scConnection. Only the command and adapter are disposed here, never
			' the connection.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
				End Using
			End Using
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try

	End Sub 'FillSort
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table, with user defined WHERE clause and parameters
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="scConnection">A valid SQL Connection</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
	    
		Dim strSQL As String
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			' Every parameter becomes an '=' test even for strings; FillLike is the overload that
			' switches strings to LIKE.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam
			
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			
			' Runs on the caller's connection without a transaction, under the same open or closed
			' rules as Fill(dsDataSet, scConnection).
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
				End Using
			End Using
				
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'Fill
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table, with user defined WHERE clause, parameters and sort order
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="strOrderBy">Column Name(s) to sort by</param>
	''' <param name="scConnection">A valid SQL Connection</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
	    
		Dim strSQL As String
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			' Sort text is checked before the filters are built, so a rejected order never reaches
			' the caller's connection.
			CheckOrderBy(strOrderBy)
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam
			
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Appended last so the final SQL reads SELECT, optional WHERE, then ORDER BY.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
				scCommand.CommandTimeout = 30
				' The parameter objects move into this command's collection, so reuse them in
				' another call only with fresh instances.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
				End Using
			End Using
				
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'FillSort
    
	''' <summary>
	''' Fill dataset with records from the PosOnSpecial table, with user defined WHERE clause and parameters using Like operator
	''' </summary>
	''' <param name="dsDataSet">Instance of a PosOnSpecial DataSet</param>
	''' <param name="scConnection">A valid SQL Connection</param>
	''' <param name="aspParams">SQL Parameters used in WHERE clause</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
	    
		Dim strSQL As String
		Dim strWhere As New Generic.List(Of String)
		Dim spParam As SqlClient.SqlParameter
		
		Try
			strSQL = "SELECT [ID], [ProductCode], [DateStart], [DateEnd], [PriceIncTax]" & _
						", [Enabled], [IsDeleted] FROM [PosOnSpecial]"
			
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values become LIKE tests as in FillLike, but the query runs on the
				' caller's connection and returns rows in no particular order, since no ORDER BY
				' is added.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				    
				scCommand.CommandTimeout = 30
				' These must be the same parameter objects whose names were written into the WHERE
				' text above; otherwise the placeholders would be undeclared.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaPosOnSpecial As New SqlClient.SqlDataAdapter(scCommand)
					sdaPosOnSpecial.Fill(dsDataSet, "PosOnSpecial")
				End Using
			End Using
				
		Catch Threads As Threading.ThreadAbortException
			Throw
		Catch Excep As Exception
			Throw New ApplicationException("clsDbPosOnSpecial.Fill: " & _
				"Error retrieving data from table ""PosOnSpecial"": " & Excep.Message, Excep)
		End Try
		
	End Sub 'FillLike
    
	#End Region
	
	#End Region


End Class 'clsDbPosOnSpecial
