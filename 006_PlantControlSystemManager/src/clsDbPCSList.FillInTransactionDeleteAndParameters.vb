Imports System.Globalization

Partial Friend NotInheritable Class clsDbPCSList

#Region " Optional Routines "
	''' <summary>
	''' Loads PCSList rows into dsDataSet, using each passed parameter as one filter condition. Each
	''' parameter name, minus its '@', must be a PCSList column name, because it becomes the column
	''' in the WHERE clause. The caller's connection must be open, and stTransaction, if given, must
	''' belong to that connection.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter())
		'**************************************************************************
		'  Routine:  FillLike
		'
		'Arguments:  dsData = A dataset object to receive the selected data rows
		'      aspParams = A list of selection parameters as SqlParameter objects
		'
		'  Purpose:  Executes a SELECT command against the PCSList table
		'                using the passed list of SQLParameter objects
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			'** Original SELECT command without WHERE clause
			strSQL = _
			 "SELECT [fldProducerID], " & _
			 "[fldProducerCode], " & _
			 "[fldProducerName], " & _
			 "[fldProducerAddress], " & _
			 "[fldProducerCity], " & _
			 "[fldProducerState], " & _
			 "[fldProcucerPostcode], " & _
			 "[fldProducerTel], " & _
			 "[fldProducerFax], " & _
			 "[fldPRoducerEmail], " & _
			 "[fldProducerWeb], " & _
			 "[fldProducerContact1], " & _
			 "[fldProducerContact2], " & _
			 "[fldProducerActive], " & _
			 "[fldProducerABN], " & _
			 "[fldProducerAttacheCode] " & _
			 "FROM [PCSList]"

			'** Build a WHERE clause out of the passed SqlParameters
			For Each prmParam As SqlClient.SqlParameter In aspParams
				' Without the '@' the text would not be a parameter reference in the SQL, and
				' trimming it would not give the column name. The check runs before any SQL is
				' sent.
				If Not prmParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & prmParam.ParameterName)
				End If
				' Any String value, including one from the equality ParamfldXxx routines, is
				' matched with LIKE. A value with no '%' then matches only the exact text, but '_'
				' and '[' in it still act as LIKE wildcards.
				If TypeOf prmParam.Value Is String Then
					' Example: "@fldProducerCity" becomes "[fldProducerCity] LIKE
					' @fldProducerCity". Trim removes '@' from both ends of the name.
					lstWhere.Add("[" & prmParam.ParameterName.Trim("@"c) & "] LIKE " _
					 & prmParam.ParameterName)
				Else
					' Non-string values, including DBNull from a parameter built with no value,
					' are compared with '='.
					lstWhere.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " _
					 & prmParam.ParameterName)
				End If
			Next

			'** Add the WHERE clause
			If lstWhere.Count > 0 Then
				' Conditions are joined with AND, so a row must satisfy every parameter. With no
				' parameters there is no WHERE clause and every row in PCSList is loaded.
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			'** Expand the SQL statement and fill the DataSet
			Using cmCommand As New SqlClient.SqlCommand(strSQL, _
			 scConnection, stTransaction)
				' A query running longer than 30 seconds raises a SqlException, which is wrapped
				' below.
				cmCommand.CommandTimeout = 30
				' The SqlParameter objects are added to this command's collection. A SqlParameter
				' already held by another command's collection cannot be added again, so build
				' fresh parameters for each call. A Param and a LikeParam for the same field share
				' one name, so only one of them may be passed in a single call.
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					' Fill adds rows to any PCSList table already in dsDataSet and does not clear
					' it first. If that table has a primary key, rows with matching keys are
					' updated instead of added.
					Call daAdapter.Fill(dsDataSet, "PCSList")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' The abort is rethrown unchanged so it is not hidden inside an ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so the SqlException detail is not
			' lost.
			Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same as FillLike, with an ORDER BY clause appended. strOrderBy is inserted into the SQL
	''' exactly as given, so it must be a column list SQL Server accepts, such as "[fldProducerName]
	''' DESC". If it is empty, the rows are left unsorted.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter())
		'**************************************************************************
		'  Routine:  FillLikeSort
		'
		'Arguments:  dsData = A dataset object to receive the selected data rows
		'      aspParams = A list of selection parameters as SqlParameter objects
		'
		'  Purpose:  Executes a SELECT command against the PCSList table
		'                using the passed list of SQLParameter objects
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			'** Original SELECT command without WHERE clause
			strSQL = _
			 "SELECT [fldProducerID], " & _
			 "[fldProducerCode], " & _
			 "[fldProducerName], " & _
			 "[fldProducerAddress], " & _
			 "[fldProducerCity], " & _
			 "[fldProducerState], " & _
			 "[fldProcucerPostcode], " & _
			 "[fldProducerTel], " & _
			 "[fldProducerFax], " & _
			 "[fldPRoducerEmail], " & _
			 "[fldProducerWeb], " & _
			 "[fldProducerContact1], " & _
			 "[fldProducerContact2], " & _
			 "[fldProducerActive], " & _
			 "[fldProducerABN], " & _
			 "[fldProducerAttacheCode] " & _
			 "FROM [PCSList]"

			'** Build a WHERE clause out of the passed SqlParameters
			For Each prmParam As SqlClient.SqlParameter In aspParams
				If Not prmParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & prmParam.ParameterName)
				End If
				' As in FillLike, a String value gives a LIKE condition and any other value gives
				' '='.
				If TypeOf prmParam.Value Is String Then
					lstWhere.Add("[" & prmParam.ParameterName.Trim("@"c) & "] LIKE " _
					 & prmParam.ParameterName)
				Else
					lstWhere.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " _
					 & prmParam.ParameterName)
				End If
			Next

			'** Add the WHERE clause
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			'** Add the ORDER BY clause
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			'** Expand the SQL statement and fill the DataSet
			Using cmCommand As New SqlClient.SqlCommand(strSQL, _
			 scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' The same single-owner rule for SqlParameter objects applies here as in FillLike.
				cmCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					Call daAdapter.Fill(dsDataSet, "PCSList")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Removes every row in PCSList. There is no filter.
	''' </summary>
	Friend Shared Sub Delete()
		'**************************************************************************
		'  Routine:  Delete
		'
		' Purpose:  Deletes records from the PCSList table
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String

			'** Original DELETE statement
			strSQL = "DELETE FROM [PCSList]"

			'** Execute the DELETE statement
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' This opens its own connection from Connection.PcsConnectionString, so the delete
				' is not part of any transaction the caller holds. It commits as soon as it
				' executes.
				cnConnection.Open()
				Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.Delete: Error deleting " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes the PCSList rows whose columns equal every passed parameter value, using its own
	''' connection. With no parameters every row is deleted.
	''' </summary>
	Friend Shared Sub Delete( _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter())
		'**************************************************************************
		'  Routine:  Delete
		'
		' Purpose:  Deletes records from the PCSList table
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			'** Original DELETE statement
			strSQL = "DELETE FROM [PCSList]"

			'** Build a WHERE clause out of the passed SqlParameters
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked. A bad name
				' therefore throws with the connection open, and the Using block closes it.
				cnConnection.Open()
				For Each prmParam As SqlClient.SqlParameter In aspParams
					If Not prmParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. " & _
						 "Parameter: " & prmParam.ParameterName)
					End If
					' Strings are compared with '=' here, not LIKE. A value from a LikeParamfldXxx
					' routine, such as "%abc%", only matches a row holding that literal text.
					lstWhere.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " _
					 & prmParam.ParameterName)
				Next

				'** Add the WHERE clause
				If lstWhere.Count > 0 Then
					' With an empty parameter list this stays a plain DELETE of the whole table.
					strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
				End If

				'** Execute the DELETE statement
				Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					cmCommand.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.Delete: Error deleting " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Removes every row in PCSList over the caller's connection, which must already be open. This
	''' routine neither opens nor closes it.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection)
		'**************************************************************************
		'  Routine:  Delete
		'
		' Purpose:  Deletes records from the PCSList table
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String

			'** Original DELETE statement
			strSQL = "DELETE FROM [PCSList]"

			'** Execute the DELETE statement
			Using cmCommand As New SqlClient.SqlCommand(strSQL, _
			 scConnection)
				cmCommand.CommandTimeout = 30
				' No transaction is set on this command. If scConnection has a pending local
				' transaction, SqlClient refuses to execute and this throws.
				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.Delete: Error deleting " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes the rows matching every parameter with '=' over the caller's open connection, with
	''' no transaction. An empty list deletes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter())
		'**************************************************************************
		'  Routine:  Delete
		'
		' Purpose:  Deletes records from the PCSList table
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			'** Original DELETE statement
			strSQL = "DELETE FROM [PCSList]"

			'** Build a WHERE clause out of the passed SqlParameters
			For Each prmParam As SqlClient.SqlParameter In aspParams
				If Not prmParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & prmParam.ParameterName)
				End If
				' Strings use '=' here, so the '%' wildcards added by LikeParam routines are
				' compared as literal text.
				lstWhere.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " _
				 & prmParam.ParameterName)
			Next

			'** Add the WHERE clause
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			'** Execute the DELETE statement
			Using cmCommand As New SqlClient.SqlCommand(strSQL, _
			 scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				' The same single-owner rule for SqlParameter objects applies as in FillLike.
				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.Delete: Error deleting " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Removes every row in PCSList inside stTransaction. stTransaction must belong to
	''' scConnection. The delete is undone if the caller rolls the transaction back.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction)
		'**************************************************************************
		'  Routine:  Delete
		'
		' Purpose:  Deletes records from the PCSList table
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String

			'** Original DELETE statement
			strSQL = "DELETE FROM [PCSList]"

			'** Execute the DELETE statement
			Using cmCommand As New SqlClient.SqlCommand(strSQL, _
			 scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.Delete: Error deleting " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes the rows matching every parameter with '=' inside stTransaction on scConnection. An
	''' empty list deletes every row in the table.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter())
		'**************************************************************************
		'  Routine:  Delete
		'
		' Purpose:  Deletes records from the PCSList table
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Try
			Dim strSQL As String
			Dim lstWhere As New List(Of String)

			'** Original DELETE statement
			strSQL = "DELETE FROM [PCSList]"

			'** Build a WHERE clause out of the passed SqlParameters
			For Each prmParam As SqlClient.SqlParameter In aspParams
				If Not prmParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & prmParam.ParameterName)
				End If
				lstWhere.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " _
				 & prmParam.ParameterName)
			Next

			'** Add the WHERE clause
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			'** Execute the DELETE statement
			Using cmCommand As New SqlClient.SqlCommand(strSQL, _
			 scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)
				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.Delete: Error deleting " & _
			 "data from table ""PCSList"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Searches rows already in dtTable, without querying the database, by building a
	''' DataTable.Select filter from the parameters. Column names are written without brackets, so
	''' each name after its '@' must be a plain column name.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
	 ByVal dtTable As clsDbPCSList.clsDtPCSList, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDbPCSList.clsDrPCSList
		'**************************************************************************
		' Function:  LookupDataRowFromTable
		'
		'Arguments:  aspParams = An array of SqlParameter objects
		'
		'  Returns:  Returns a dataRow object of the first matching row found,
		'                otherwise Nothing if no match is found
		'
		'  Purpose:  Returns a dataRow object for records that match the values
		'                of the passed SqlParameter objects
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim lstWhere As New List(Of String)

		Try
			'** Format a list of <field name> = <filter expression> expressions
			'** that can be joined using 'AND' for a Select statement
			For Each prmParam As SqlClient.SqlParameter In aspParams
				If Not prmParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & prmParam.ParameterName)
				End If
				' String is tested first. A string such as "123" would also pass IsNumeric below,
				' and testing it first keeps it quoted and compared as text.
				If (TypeOf prmParam.Value Is String) Then
					' Single quotes are doubled so the value stays inside the quoted literal.
					' Example: O'Brien becomes 'O''Brien'.
					lstWhere.Add(prmParam.ParameterName.Substring(1) _
					 & " = '" & CType(prmParam.Value, String).Replace("'", "''") & "'")
				ElseIf (TypeOf prmParam.Value Is Boolean) Then
					' Boolean is tested before IsNumeric, which also accepts Boolean values.
					' Concatenation writes the value as True or False.
					lstWhere.Add(prmParam.ParameterName.Substring(1) _
					 & " = " & CType(prmParam.Value, Boolean))
				ElseIf (TypeOf prmParam.Value Is Date) Then
					lstWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
					 prmParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParam.Value))
				ElseIf IsNumeric(prmParam.Value) Then
					' Invariant formatting always writes '.' as the decimal separator. Example:
					' 1234.5 gives "fldProducerID = 1234.5" even where the current culture would
					' write "1234,5".
					lstWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
					 prmParam.ParameterName.Substring(1) & " = {0}", prmParam.Value))
				ElseIf (TypeOf prmParam.Value Is Guid) Then
					' A Guid is written as its quoted text form.
					lstWhere.Add(prmParam.ParameterName.Substring(1) _
					 & " = '" & prmParam.Value.ToString & "'")
				Else
					' Reached for any other type, including DBNull. A parameter built from Nothing
					' or from a Nullable with no value therefore makes the lookup throw rather
					' than match nulls.
					Throw New ApplicationException( _
					 "Cannot select by data type '" & prmParam.Value.GetType.ToString _
					 & "' on field [" & prmParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'** Apply the filter to the passed datatable
			Dim drRows() As clsDbPCSList.clsDrPCSList = _
			 dtTable.Select(String.Join(" AND ", lstWhere.ToArray))

			'** Return the first matching DataRow, otherwise Nothing
			If drRows Is Nothing OrElse drRows.Length = 0 Then
				' Also reached when the filter matches no row. Callers must test for Nothing.
				Return Nothing
			Else
				' Only the first row Select returns is given back; any further matches are
				' ignored. With no parameters the filter is empty, so Select returns every row and
				' this is simply the first row of the table.
				Return drRows(0)
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.LookupDataRowFromTable: " & _
			 "Error filtering data in table ""PCSList"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Like LookupDataRowFromTable, but it returns all matching rows in a new typed table. It never
	''' returns Nothing; the result is empty when nothing matches.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable( _
	 ByVal dtTable As clsDbPCSList.clsDtPCSList, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter()) _
	    As clsDbPCSList.clsDtPCSList
		'**************************************************************************
		'  Function:  LookupDataTableFromTable
		'
		' Arguments:  aspParams = An array of SqlParameter objects
		'
		'   Returns:  A DataTable containing all matching rows
		'
		'   Purpose:  Returns a DataTable filled with rows from the dtTable
		'                 parameter that match the values of the passed SqlParameter
		'                 objects
		'----------------------------------------------------------------------------
		'   Change Log:
		'Date      Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim lstWhere As New List(Of String)
		Dim prmParam As SqlClient.SqlParameter
		Dim drRows() As clsDbPCSList.clsDrPCSList
		Dim drRow As clsDbPCSList.clsDrPCSList
		Dim dtClone As clsDbPCSList.clsDtPCSList

		' dtClone is a new, empty table of the same typed class, not a copy of dtTable's rows.
		' Only rows that pass the filter are added to it.
		Try
			'** Create a clone of the base datatable to return
			dtClone = New clsDbPCSList.clsDtPCSList

			'** Format a list of <field name> = <filter expression> expressions
			'** that can be joined using 'AND' for a Select statement
			For Each prmParam In aspParams
				If Not prmParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					 "Parameter: " & prmParam.ParameterName)
				End If
				' The filter text is built by the same rules as in LookupDataRowFromTable. DBNull
				' and any unlisted type throw.
				If (TypeOf prmParam.Value Is String) Then
					lstWhere.Add(prmParam.ParameterName.Substring(1) _
					 & " = '" & CType(prmParam.Value, String).Replace("'", "''") & "'")
				ElseIf (TypeOf prmParam.Value Is Boolean) Then
					lstWhere.Add(prmParam.ParameterName.Substring(1) _
					 & " = " & CType(prmParam.Value, Boolean))
				ElseIf (TypeOf prmParam.Value Is Date) Then
					lstWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
					 prmParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParam.Value))
				ElseIf IsNumeric(prmParam.Value) Then
					lstWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
					 prmParam.ParameterName.Substring(1) & " = {0}", prmParam.Value))
				ElseIf (TypeOf prmParam.Value Is Guid) Then
					lstWhere.Add(prmParam.ParameterName.Substring(1) _
					 & " = '" & prmParam.Value.ToString & "'")
				Else
					Throw New ApplicationException( _
					 "Cannot select by data type '" & prmParam.Value.GetType.ToString _
					 & "' on field [" & prmParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'** Apply the filter to the passed datatable
			drRows = dtTable.Select(String.Join(" AND ", lstWhere.ToArray))

			'** Copy the selected rows to the cloned datatable and return
			If drRows IsNot Nothing Then
				' ImportRow copies each row's values and RowState into dtClone. The returned rows
				' are separate from dtTable, so edits to them do not change the source.
				For Each drRow In drRows
					Call dtClone.ImportRow(drRow)
				Next
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPCSList.LookupDataTableFromTable: " & _
			 "Error filtering data in table ""PCSList"": " & ex.Message, ex)
		End Try

		' With no parameters the filter is empty and every row of dtTable is copied.
		Return dtClone
	End Function

#End Region

#Region " Parameter Functions "

	''' <summary>
	''' Builds an equality parameter for fldProducerID as a Float, the SQL Server type that holds a
	''' Double.
	''' </summary>
	Friend Shared Function ParamfldProducerID( _
	 ByVal dblfldProducerID As Nullable(Of Double)) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerID
		'
		'Arguments:  dblfldProducerID = The fldProducerID value for the parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerID table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerID"
		prmParameter.SqlDbType = SqlDbType.Float
		' A Nullable with no value becomes DBNull. In FillLike that gives "= @fldProducerID". In
		' the lookup routines it throws, because DBNull is not a type they can filter by.
		If dblfldProducerID.HasValue = False Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = dblfldProducerID
		End If

		Return prmParameter
	End Function

	''' <summary>
	''' Builds an equality parameter for fldProducerCode. Its name is shared with
	''' LikeParamfldProducerCode, so the two cannot be passed to the same call. The other string
	''' Param routines below follow this same pattern.
	''' </summary>
	Friend Shared Function ParamfldProducerCode( _
	 ByVal strfldProducerCode As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerCode
		'
		'Arguments:  strfldProducerCode = The fldProducerCode value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerCode table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerCode"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		' Nothing becomes DBNull. An empty string is kept as "" and is a different value from
		' NULL.
		If strfldProducerCode Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerCode
		End If

		Return prmParameter
	End Function
	''' <summary>
	''' Builds a contains-style LIKE parameter for fldProducerCode. strfldProducerCode must not be
	''' Nothing, because Replace is called on it and a NullReferenceException results. The other
	''' LikeParam routines below follow this same pattern.
	''' </summary>
	Friend Shared Function LikeParamfldProducerCode( _
	 ByVal strfldProducerCode As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerCode
		'
		'Arguments:  strfldProducerCode = The fldProducerCode value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerCode table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerCode"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		' Example: "50%" becomes "%50[%]%", which matches any value containing the literal text
		' 50%. An empty string gives "%%", which matches every non-null value. '_' and '['
		' are escaped the same way.
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerCode) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerName( _
	 ByVal strfldProducerName As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerName
		'
		'Arguments:  strfldProducerName = The fldProducerName value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerName table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerName"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerName Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerName
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerName( _
	 ByVal strfldProducerName As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerName
		'
		'Arguments:  strfldProducerName = The fldProducerName value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerName table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerName"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		' The same shape as the fldProducerCode LIKE value. The input must not be Nothing, and
		' '[', '%' and '_' are escaped.
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerName) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerAddress( _
	 ByVal strfldProducerAddress As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerAddress
		'
		'Arguments:  strfldProducerAddress = The fldProducerAddress value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerAddress table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerAddress"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerAddress Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerAddress
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerAddress( _
	 ByVal strfldProducerAddress As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerAddress
		'
		'Arguments:  strfldProducerAddress = The fldProducerAddress value for the
		'                      LIKE parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerAddress table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerAddress"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerAddress) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerCity( _
	 ByVal strfldProducerCity As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerCity
		'
		'Arguments:  strfldProducerCity = The fldProducerCity value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerCity table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerCity"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerCity Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerCity
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerCity( _
	 ByVal strfldProducerCity As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerCity
		'
		'Arguments:  strfldProducerCity = The fldProducerCity value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerCity table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerCity"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerCity) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerState( _
	 ByVal strfldProducerState As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerState
		'
		'Arguments:  strfldProducerState = The fldProducerState value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerState table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerState"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerState Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerState
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerState( _
	 ByVal strfldProducerState As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerState
		'
		'Arguments:  strfldProducerState = The fldProducerState value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerState table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerState"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerState) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProcucerPostcode( _
	 ByVal strfldProcucerPostcode As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProcucerPostcode
		'
		'Arguments:  strfldProcucerPostcode = The fldProcucerPostcode value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProcucerPostcode
		'                table column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		' The parameter name must match the column name exactly as spelled in the SELECT list.
		' FillLike and Delete use the text after '@' as the column name.
		prmParameter.ParameterName = "@fldProcucerPostcode"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProcucerPostcode Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProcucerPostcode
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProcucerPostcode( _
	 ByVal strfldProcucerPostcode As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProcucerPostcode
		'
		'Arguments:  strfldProcucerPostcode = The fldProcucerPostcode value for the
		'                      LIKE parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProcucerPostcode
		'                table column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		' This name matches the Param routine above, so only one of the two may be used in a
		' single call.
		prmParameter.ParameterName = "@fldProcucerPostcode"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProcucerPostcode) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerTel( _
	 ByVal strfldProducerTel As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerTel
		'
		'Arguments:  strfldProducerTel = The fldProducerTel value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerTel table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerTel"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerTel Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerTel
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerTel( _
	 ByVal strfldProducerTel As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerTel
		'
		'Arguments:  strfldProducerTel = The fldProducerTel value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerTel table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerTel"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerTel) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerFax( _
	 ByVal strfldProducerFax As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerFax
		'
		'Arguments:  strfldProducerFax = The fldProducerFax value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerFax table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerFax"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerFax Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerFax
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerFax( _
	 ByVal strfldProducerFax As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerFax
		'
		'Arguments:  strfldProducerFax = The fldProducerFax value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerFax table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerFax"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerFax) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldPRoducerEmail( _
	 ByVal strfldPRoducerEmail As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldPRoducerEmail
		'
		'Arguments:  strfldPRoducerEmail = The fldPRoducerEmail value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldPRoducerEmail table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		' The name is spelled exactly as the column in the SELECT list, because the text after '@'
		' is used as the column name.
		prmParameter.ParameterName = "@fldPRoducerEmail"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldPRoducerEmail Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldPRoducerEmail
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldPRoducerEmail( _
	 ByVal strfldPRoducerEmail As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldPRoducerEmail
		'
		'Arguments:  strfldPRoducerEmail = The fldPRoducerEmail value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldPRoducerEmail table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		' This name is shared with ParamfldPRoducerEmail, so only one of the two may be passed in
		' a single call.
		prmParameter.ParameterName = "@fldPRoducerEmail"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldPRoducerEmail) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerWeb( _
	 ByVal strfldProducerWeb As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerWeb
		'
		'Arguments:  strfldProducerWeb = The fldProducerWeb value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerWeb table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerWeb"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerWeb Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerWeb
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerWeb( _
	 ByVal strfldProducerWeb As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerWeb
		'
		'Arguments:  strfldProducerWeb = The fldProducerWeb value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerWeb table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerWeb"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerWeb) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerContact1( _
	 ByVal strfldProducerContact1 As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerContact1
		'
		'Arguments:  strfldProducerContact1 = The fldProducerContact1 value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerContact1
		'                table column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerContact1"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerContact1 Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerContact1
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerContact1( _
	 ByVal strfldProducerContact1 As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerContact1
		'
		'Arguments:  strfldProducerContact1 = The fldProducerContact1 value for the
		'                      LIKE parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerContact1
		'                table column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerContact1"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerContact1) & "%", String)

		Return prmParameter
	End Function
	Friend Shared Function ParamfldProducerContact2( _
	 ByVal strfldProducerContact2 As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerContact2
		'
		'Arguments:  strfldProducerContact2 = The fldProducerContact2 value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerContact2
		'                table column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerContact2"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerContact2 Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerContact2
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerContact2( _
	 ByVal strfldProducerContact2 As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerContact2
		'
		'Arguments:  strfldProducerContact2 = The fldProducerContact2 value for the
		'                      LIKE parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerContact2
		'                table column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerContact2"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerContact2) & "%", String)

		Return prmParameter
	End Function
	''' <summary>
	''' Builds an equality parameter for fldProducerActive as a Bit.
	''' </summary>
	Friend Shared Function ParamfldProducerActive( _
	 ByVal blnfldProducerActive As Boolean) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerActive
		'
		'Arguments:  blnfldProducerActive = The fldProducerActive value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerActive table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerActive"
		prmParameter.SqlDbType = SqlDbType.Bit
		' The argument is a plain Boolean, so this parameter is never DBNull. A filter built from
		' it always tests True or False.
		prmParameter.Value = blnfldProducerActive

		Return prmParameter
	End Function

	''' <summary>
	''' Builds an equality parameter for fldProducerABN. Nothing becomes DBNull, as in the other
	''' string Param routines.
	''' </summary>
	Friend Shared Function ParamfldProducerABN( _
	 ByVal strfldProducerABN As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  ParamfldProducerABN
		'
		'Arguments:  strfldProducerABN = The fldProducerABN value for the
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the arguments
		'
		'  Remarks:  Routine may calculate the Value based on the various arguments
		'                for special parameters
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerABN table
		'                column intended for equality condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerABN"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		If strfldProducerABN Is Nothing Then
			prmParameter.Value = DBNull.Value
		Else
			prmParameter.Value = strfldProducerABN
		End If

		Return prmParameter
	End Function
	Friend Shared Function LikeParamfldProducerABN( _
	 ByVal strfldProducerABN As String) As SqlClient.SqlParameter
		'**************************************************************************
		'  Routine:  LikeParamfldProducerABN
		'
		'Arguments:  strfldProducerABN = The fldProducerABN value for the LIKE
		'                      parameter
		'
		'  Returns:  A SqlParameter object with the ParameterName, SqlDbType, and
		'                Value set based on the argument
		'
		'  Remarks:  The parameter value is modified to start and end with the 
		'                wildcard '%' and any literal '%' characters are escaped
		'                with square brackets
		'
		'  Purpose:  Initialises a new SqlParameter for the fldProducerABN table
		'                column intended for LIKE condition comparison
		'---------------------------------------------------------------------------
		'   Change Log:
		'Date     Name  Description
		'19/06/07        Created
		'**************************************************************************
		Dim prmParameter As New SqlClient.SqlParameter

		prmParameter.ParameterName = "@fldProducerABN"
		prmParameter.SqlDbType = SqlDbType.NVarChar
		' The input must not be Nothing. Example: "12 3" becomes "%12 3%", matching any value
		' containing that text.
		prmParameter.Value = _
		 CType("%" & EscapeLikeWildcards(strfldProducerABN) & "%", String)

		Return prmParameter
	End Function

#End Region

End Class
