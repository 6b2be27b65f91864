' Reads, deletes and filters rows of the SQL Server DiscountType table, and declares a typed
' DataTable for its four columns. The Fill and Delete variants build their WHERE clause from the
' names of the SqlParameter objects passed in, so a parameter named "@fldX" yields "[fldX] =
' @fldX". The Param functions at the end create parameters with exactly those names and suitable
' SQL types. Delete runs either on a connection it opens itself or on the caller's connection and
' transaction. The Lookup functions turn the same parameters into a DataTable.Select filter over
' rows already in memory. Every Fill, Delete and Lookup method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException.
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbDiscountType

#Region " Fill "

	''' <summary>
	''' Loads into the dataset's "DiscountType" table the rows whose columns equal every parameter's
	''' value, with the tests joined by AND; with no parameters, every row is read.
	''' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards. When
	''' stTransaction is not Nothing, it must belong to scConnection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alsWhere As New List(Of String)

			strSql = "SELECT [fldDiscountTypeID], " _
			 & "[fldDiscountTypeDescription], " _
			 & "[fldDiscountTypeActive], " _
			 & "[fldDiscountTypePercentage]" _
			 & " FROM [DiscountType]"
			'********************************************************************************


			'********************************************************************************
			' Add parameters
			'********************************************************************************
			For Each spParam In aspParams
				' The name is used twice: with its '@' as the SQL placeholder, and without it as
				' the column name. A name lacking the '@' is rejected before any SQL is run.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				' Example: "@fldDiscountTypeActive" adds "[fldDiscountTypeActive] =
				' @fldDiscountTypeActive". Trim removes '@' from both ends of the name. The result
				' goes into the SQL text as it stands, so it must be a real column of DiscountType
				' or the server rejects the query.
				alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & spParam.ParameterName)
			Next
			If alsWhere.Count > 0 Then
				' Two parameters, for example ID and Active, give " WHERE [fldDiscountTypeID] =
				' @fldDiscountTypeID AND [fldDiscountTypeActive] = @fldDiscountTypeActive". The
				' count test keeps an empty list from leaving a bare WHERE.
				strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			End If
			'********************************************************************************


			'********************************************************************************
			' Setup command object
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand( _
			 strSql, scConnection, stTransaction)
				' The timeout is in seconds and applies to this one query.
				cmCommand.CommandTimeout = 30
				' These are the same parameter objects whose names were written into the text, so
				' each placeholder has exactly one value.
				cmCommand.Parameters.AddRange(aspParams)

				' Setup data adapter and fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					' If the dataset already holds a table named "DiscountType", such as a
					' clsDtDiscountType, the adapter fills that table; otherwise it creates a new
					' untyped table with that name.
					daAdapter.Fill(dsDataSet, "DiscountType")
				End Using
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			' Rethrowing here keeps the wrapper below from hiding a thread abort behind an
			' ApplicationException.
			Throw
		Catch exp As Exception
			' Every other failure, including the missing-'@' check above, is rethrown with the
			' original as InnerException and its message appended.
			Throw New ApplicationException( _
			 "clsDbDiscountType.Fill: Error retrieving data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

    ''' <summary>
    ''' Uses the same equality filter as Fill, then appends an ORDER BY clause built by OrderByTerm
    ''' from strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alsWhere As New List(Of String)

			strSql = "SELECT [fldDiscountTypeID], " _
			 & "[fldDiscountTypeDescription], " _
			 & "[fldDiscountTypeActive], " _
			 & "[fldDiscountTypePercentage]" _
			 & " FROM [DiscountType]"
			'********************************************************************************


			'********************************************************************************
			' Add parameters
			'********************************************************************************
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & spParam.ParameterName)
			Next
			If alsWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			End If
			' ORDER BY has to come after WHERE in SQL, so it is appended last. It is added even
			' when there are no parameters, in which case the whole table is sorted.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			'********************************************************************************


			'********************************************************************************
			' Setup command object
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand( _
			 strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				' Setup data adapter and fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "DiscountType")
				End Using
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Fill: Error retrieving data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Works like Fill, except that a parameter whose value is a String is compared with LIKE
	''' instead of =. This lets patterns from LikeParamfldDiscountTypeDescription match part of a
	''' description, while non-string values still need an exact match.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alsWhere As New List(Of String)

			strSql = "SELECT [fldDiscountTypeID], " _
			 & "[fldDiscountTypeDescription], " _
			 & "[fldDiscountTypeActive], " _
			 & "[fldDiscountTypePercentage]" _
			 & " FROM [DiscountType]"
			'********************************************************************************


			'********************************************************************************
			' Add parameters
			'********************************************************************************
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value, not on SqlDbType. A plain
				' string from ParamfldDiscountTypeDescription also gets LIKE, so any % or _ it
				' contains acts as a wildcard. Example: the value "%Staff%" gives
				' "[fldDiscountTypeDescription] LIKE @fldDiscountTypeDescription".
				If TypeOf spParam.Value Is String Then
					alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
					 "] LIKE " & spParam.ParameterName)
				Else
					alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
					 "] = " & spParam.ParameterName)
				End If
			Next
			If alsWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			End If
			'********************************************************************************


			'********************************************************************************
			' Setup command object
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand( _
			 strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				' Setup data adapter and fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "DiscountType")
				End Using
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Fill: Error retrieving data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

    ''' <summary>
    ''' Combines FillLike's string matching with FillSort's ORDER BY, in that order in the SQL text.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alsWhere As New List(Of String)

			strSql = "SELECT [fldDiscountTypeID], " _
			 & "[fldDiscountTypeDescription], " _
			 & "[fldDiscountTypeActive], " _
			 & "[fldDiscountTypePercentage]" _
			 & " FROM [DiscountType]"
			'********************************************************************************


			'********************************************************************************
			' Add parameters
			'********************************************************************************
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
					 "] LIKE " & spParam.ParameterName)
				Else
					alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
					 "] = " & spParam.ParameterName)
				End If
			Next
			If alsWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			End If
			' This follows the LIKE/equality WHERE clause built above.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			'********************************************************************************


			'********************************************************************************
			' Setup command object
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand( _
			 strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				' Setup data adapter and fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapter.Fill(dsDataSet, "DiscountType")
				End Using
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Fill: Error retrieving data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub
    
	''' <summary>
	''' Loads the rows whose fldDiscountTypeID equals lngfldDiscountTypeID, using the caller's
	''' connection and optional transaction. When no row matches, the table is left as it was.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal lngfldDiscountTypeID As Long)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			strSql = "SELECT [fldDiscountTypeID], " _
			 & "[fldDiscountTypeDescription], " _
			 & "[fldDiscountTypeActive], " _
			 & "[fldDiscountTypePercentage]" _
			 & " FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
			'********************************************************************************


			'********************************************************************************
			' Setup command object
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand( _
			 strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Long value, which maps to bigint, the
				' same type that ParamfldDiscountTypeID sets explicitly.
				cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)

				' Setup data adapter and fill dataset
				Using daAdapter As New SqlClient.SqlDataAdapter( _
				 cmCommand)
					daAdapter.Fill(dsDataSet, "DiscountType")
				End Using
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Fill: Error retrieving data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

#End Region

#Region " Delete "
	
	''' <summary>
	''' Opens its own connection from Connection.PcsConnectionString, deletes the rows with this ID
	''' and closes the connection. The delete therefore commits on its own and cannot take part in a
	''' caller's transaction. Zero matching rows is not an error, and the affected-row count is
	''' discarded.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldDiscountTypeID As Long)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSQL As String
			strSQL = "DELETE FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
			'********************************************************************************


			'********************************************************************************
			' Setup connection and command objects
			'********************************************************************************
			Using cnConnection As New SqlClient.SqlConnection( _
			 Connection.PcsConnectionString)
				' ExecuteNonQuery needs an open connection, unlike the data adapter used by Fill.
				cnConnection.Open()

				Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
					cmCommand.ExecuteNonQuery()
				End Using

				cnConnection.Close()
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Delete: Error deleting data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Deletes every row that matches all parameters, using the same name-to-column rule as Fill.
	''' With no parameters no WHERE is added, so the statement removes every row of DiscountType.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alsWhere As New List(Of String)

			strSql = "DELETE FROM [DiscountType]"
			'********************************************************************************


			'********************************************************************************
			' Setup connection and command objects
			'********************************************************************************
			Using cnConnection As New SqlClient.SqlConnection( _
			 Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked, so a bad name
				' fails after opening. Leaving the Using block still disposes the connection.
				cnConnection.Open()

				'********************************************************************************
				' Add parameters
				'********************************************************************************
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException( _
						 "Parameter name missing leading '@'. Parameter: " & _
						 spParam.ParameterName)
					End If
					alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
					 "] = " & spParam.ParameterName)
				Next
				If alsWhere.Count > 0 Then
					strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
				End If
				'********************************************************************************


				'********************************************************************************
				' Setup command object
				'********************************************************************************
				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					' This runs outside any transaction, so the delete commits as soon as it
					' finishes.
					cmCommand.ExecuteNonQuery()
				End Using
				'********************************************************************************


				cnConnection.Close()
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Delete: Error deleting data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
	''' open it. SqlClient rejects a command that has no transaction while a SqlTransaction is
	''' pending on its connection. In that case the overload that takes stTransaction has to be
	''' used.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal lngfldDiscountTypeID As Long)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSQL As String
			strSQL = "DELETE FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
			'********************************************************************************


			'********************************************************************************
			' Setup connection and command objects
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
				' The affected-row count is discarded, so deleting an ID that does not exist
				' passes silently.
				cmCommand.ExecuteNonQuery()
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Delete: Error deleting data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Applies the parameter rules of Delete(ParamArray) on the caller's already-open connection.
	''' Calling it with no parameters deletes the whole table.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alsWhere As New List(Of String)

			strSql = "DELETE FROM [DiscountType]"
			'********************************************************************************


			'********************************************************************************
			' Add parameters
			'********************************************************************************
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & spParam.ParameterName)
			Next
			If alsWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			End If
			'********************************************************************************


			'********************************************************************************
			' Setup command object
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Delete: Error deleting data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Enlists the delete in stTransaction, so it commits or rolls back together with the caller's
	''' other work. scConnection must be the transaction's connection and must be open.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal lngfldDiscountTypeID As Long)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			strSql = "DELETE FROM [DiscountType] WHERE [fldDiscountTypeID] = @fldDiscountTypeID"
			'********************************************************************************

			'********************************************************************************
			' Setup connection and command objects
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldDiscountTypeID", lngfldDiscountTypeID)
				cmCommand.ExecuteNonQuery()
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Delete: Error deleting data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' The transactional form of the parameter-based delete. With no parameters it removes every
	''' row, and that removal can still be rolled back through stTransaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			'********************************************************************************
			' Setup command text
			'********************************************************************************
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim alsWhere As New List(Of String)

			strSql = "DELETE FROM [DiscountType]"
			'********************************************************************************


			'********************************************************************************
			' Add parameters
			'********************************************************************************
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				alsWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
				 "] = " & spParam.ParameterName)
			Next
			If alsWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alsWhere.ToArray, " AND ")
			End If
			'********************************************************************************


			'********************************************************************************
			' Setup command object
			'********************************************************************************
			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.Delete: Error deleting data from table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Sub

#End Region

#Region " LookupDataRow "

	''' <summary>
	''' Searches rows already loaded in dtTable, with no server call. It returns the first row that
	''' matches all parameters, or Nothing when none match. DataTable.Select takes no placeholders,
	''' so each value is written into the filter as a literal. With no parameters the filter is the
	''' empty string, Select returns every row, and the first row of the table comes back.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
	 ByVal dtTable As clsDtDiscountType, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsDrDiscountType
		Dim alsParts As New List(Of String)

		Try
			'********************************************************************************
			' Add parameters
			'********************************************************************************
			Dim spParam As SqlClient.SqlParameter

			For Each spParam In aspParams
				' The check matches the Fill methods, so the same parameter objects work for both
				' a database query and an in-memory lookup.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				' Order matters here: testing for String before IsNumeric keeps text such as "10"
				' as a quoted string literal. Substring(1) removes only the leading '@' to get the
				' column name. Single quotes are doubled, so "Staff's" becomes
				' fldDiscountTypeDescription = 'Staff''s'.
				If TypeOf spParam.Value Is String Then
					alsParts.Add(spParam.ParameterName.Substring(1) & " = '" & _
					 CType(spParam.Value, String).Replace("'", "''") & _
					 "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr of a Boolean gives "True" or "False", both of which the expression
					' parser accepts as literals, for example "fldDiscountTypeActive = True".
					alsParts.Add(spParam.ParameterName.Substring(1) & " = " & _
					 CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates go between # signs, month first, using the invariant culture and seven
					' fractional digits. This way the parse does not depend on the current culture
					' and no precision is dropped.
					alsParts.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
					 spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
					 spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Numbers, including the Long ID and a Decimal percentage, use invariant
					' formatting so the decimal separator is always '.'. For example, 12.5 gives
					' "fldDiscountTypePercentage = 12.5".
					alsParts.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
					 spParam.ParameterName.Substring(1) & " = {0}", _
					 spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					' A Guid is written as its quoted string form.
					alsParts.Add(spParam.ParameterName.Substring(1) & " = '" & _
					 CType(spParam.Value, System.Guid).ToString & "'")
				Else
					' Any other value is rejected. This includes DBNull.Value, which
					' ParamfldDiscountTypePercentage produces for Nothing. A Value of Nothing
					' fails at GetType instead, and the outer catch wraps that failure.
					Throw New ApplicationException( _
					 "Cannot select by data type '" & spParam.Value.GetType.ToString & _
					 "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' The terms are joined with AND, for example "fldDiscountTypeID = 3 AND
			' fldDiscountTypeActive = True".
			Dim drRows() As clsDrDiscountType = _
			 dtTable.Select(String.Join(" AND ", alsParts.ToArray()))
			If (drRows Is Nothing) OrElse (drRows.Length = 0) Then
				Return Nothing
			Else
				' With no sort argument given, "first" means first in dtTable's own row order.
				Return drRows(0)
			End If
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.LookupDataRowFromTable: Error filtering data in table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Uses the same filter as LookupDataRowFromTable, but copies every matching row into a new
	''' clsDtDiscountType and leaves dtTable unchanged. When nothing matches, the returned table is
	''' empty rather than Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable( _
	 ByVal dtTable As clsDtDiscountType, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsDtDiscountType
		Dim alsParts As New List(Of String)

		Try
			'********************************************************************************
			' Add parameters
			'********************************************************************************
			Dim spParam As SqlClient.SqlParameter

			Dim dtReturn As New clsDtDiscountType
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					alsParts.Add(spParam.ParameterName.Substring(1) & " = '" & _
					 CType(spParam.Value, String).Replace("'", "''") & _
					 "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					alsParts.Add(spParam.ParameterName.Substring(1) & " = " & _
					 CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					alsParts.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
					 spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
					 spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					alsParts.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
					 spParam.ParameterName.Substring(1) & " = {0}", _
					 spParam.Value))
				ElseIf TypeOf spParam.Value Is System.Guid Then
					alsParts.Add(spParam.ParameterName.Substring(1) & " = '" & _
					 CType(spParam.Value, System.Guid).ToString & "'")
				Else
					Throw New ApplicationException( _
					 "Cannot select by data type '" & spParam.Value.GetType.ToString & _
					 "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim adrRows() As clsDrDiscountType = _
			 dtTable.Select(String.Join(" AND ", alsParts.ToArray()))
			If adrRows IsNot Nothing Then
				For Each drRow As clsDrDiscountType In adrRows
					' ImportRow copies the row's values and RowState into dtReturn. Editing a
					' returned row therefore does not change the row in dtTable.
					dtReturn.ImportRow(drRow)
				Next
			End If

			Return dtReturn
			'********************************************************************************

		Catch exp As Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
			 "clsDbDiscountType.LookupDataTableFromTable: Error filtering data in table " & _
			 """DiscountType"": " & exp.Message, exp)
		End Try
	End Function

#End Region

#Region " Parameters "

	''' <summary>
	''' Each builder sets its ParameterName to "@" plus the exact column name, which the Fill,
	''' Delete and Lookup methods turn back into the column reference. A Long maps to BigInt.
	''' </summary>
	Friend Shared Function ParamfldDiscountTypeID(ByVal lngfldDiscountTypeID As Long) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldDiscountTypeID", _
		 .SqlDbType = SqlDbType.BigInt, _
		 .Value = lngfldDiscountTypeID}
	End Function

	''' <summary>
	''' The raw value is compared with = by Fill and Lookup, while FillLike treats it as a LIKE
	''' pattern.
	''' </summary>
	Friend Shared Function ParamfldDiscountTypeDescription(ByVal strfldDiscountTypeDescription As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldDiscountTypeDescription", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = strfldDiscountTypeDescription}
	End Function

	''' <summary>
	''' Wraps the escaped text in % so that FillLike's LIKE matches descriptions containing it
	''' anywhere. Passed to a Lookup function, the value is still a String and is compared with =, %
	''' signs included.
	''' </summary>
	Friend Shared Function LikeParamfldDiscountTypeDescription(ByVal strfldDiscountTypeDescription As String) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldDiscountTypeDescription", _
		 .SqlDbType = SqlDbType.VarChar, _
		 .Value = "%" & EscapeLikeWildcards(strfldDiscountTypeDescription) & "%"}
	End Function

	''' <summary>
	''' Typed as Bit. In the Lookup functions the Boolean value becomes a True or False literal.
	''' </summary>
	Friend Shared Function ParamfldDiscountTypeActive(ByVal blnfldDiscountTypeActive As Boolean) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldDiscountTypeActive", _
		 .SqlDbType = SqlDbType.Bit, _
		 .Value = blnfldDiscountTypeActive}
	End Function

	Friend Shared Function ParamfldDiscountTypePercentage(ByVal decfldDiscountTypePercentage As Decimal?) As SqlClient.SqlParameter
		Dim spReturn As New SqlClient.SqlParameter
		spReturn.ParameterName = "@fldDiscountTypePercentage"
		spReturn.SqlDbType = SqlDbType.Money
		If Not decfldDiscountTypePercentage.HasValue Then
			spReturn.Value = System.DBNull.Value
		Else
			spReturn.Value = decfldDiscountTypePercentage
		End If
		Return spReturn
	End Function

#End Region

	Partial Friend Class clsDtDiscountType
		Inherits TypedTableBase(Of clsDrDiscountType)

		''' <summary>
		''' These hold the table's DataColumn objects, which the Column properties below return
		''' unchanged.
		''' </summary>
		Private m_dcfldDiscountTypeID As DataColumn
		Private m_dcfldDiscountTypeDescription As DataColumn
		Private m_dcfldDiscountTypeActive As DataColumn
		Private m_dcfldDiscountTypePercentage As DataColumn

		''' <summary>
		''' Names the table "DiscountType", the same name the Fill methods give the adapter, so a
		''' dataset holding this table receives the fetched rows into it. InitClass runs between
		''' BeginInit and EndInit.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "DiscountType"
			BeginInit()
			InitClass()
			EndInit()
		End Sub

		''' <summary>
		''' Copies table-level settings from an existing table. CaseSensitive, Locale and Namespace
		''' are set only where they differ from the owning DataSet, so matching values stay
		''' inherited. table.DataSet is read unconditionally, so table must belong to a DataSet. No
		''' columns or rows are copied here.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				CaseSensitive = table.CaseSensitive
			End If
			If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
				Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				[Namespace] = table.Namespace
			End If
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' The base constructor restores the table from the serialization info. InitVars is then
		''' called, and InitClass is not.
		''' </summary>
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub

		Public ReadOnly Property fldDiscountTypeIDColumn() As System.Data.DataColumn
			Get
				Return m_dcfldDiscountTypeID
			End Get
		End Property

		Public ReadOnly Property fldDiscountTypeDescriptionColumn() As System.Data.DataColumn
			Get
				Return m_dcfldDiscountTypeDescription
			End Get
		End Property

		Public ReadOnly Property fldDiscountTypeActiveColumn() As System.Data.DataColumn
			Get
				Return m_dcfldDiscountTypeActive
			End Get
		End Property

		Public ReadOnly Property fldDiscountTypePercentageColumn() As System.Data.DataColumn
			Get
				Return m_dcfldDiscountTypePercentage
			End Get
		End Property

		''' <summary>
		''' Rows.Count also counts rows marked Deleted until AcceptChanges removes them.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Rows.Count
			End Get
		End Property

		''' <summary>
		''' Casts the row at index to the typed row class. An index outside 0 to Count - 1 throws
		''' from the Rows collection.
		''' </summary>
		Public Default ReadOnly Property Item( _
		 ByVal index As Integer) As clsDrDiscountType
			Get
				Return CType(Rows(index), clsDrDiscountType)
			End Get
		End Property

		''' <summary>
		''' These four events share the DiscountTypeRowChangeEventHandler delegate and are declared
		''' per table instance.
		''' </summary>
		Public Event DiscountTypeRowChanging As DiscountTypeRowChangeEventHandler

		Public Event DiscountTypeRowChanged As DiscountTypeRowChangeEventHandler

		Public Event DiscountTypeRowDeleting As DiscountTypeRowChangeEventHandler

		Public Event DiscountTypeRowDeleted As DiscountTypeRowChangeEventHandler

	End Class

End Class
