' Reads rows of the PosTillCounts table and returns them either as a typed clsDtPosTillCounts
' table or as a clsDsPosTillCounts set. Each reader builds a SELECT of the same six columns. It
' may add a WHERE clause built from the names of the caller's SqlParameter objects, and an ORDER
' BY clause built from the caller's sort string. It then opens its own connection, fills a new
' container and returns it. Column names in both clauses pass through the private helpers at the
' end, which accept only names in the fixed column list, while filter values reach the server only
' as command parameters. Any failure other than a thread abort comes back as an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbPosTillCounts

#Region " Table Select Methods "

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataTableSort 
' Purpose:      Gets all records from the PosTillCounts table using sort
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtPosTillCounts

	' The table is assigned only inside the adapter block, and every failure path below throws, so
	' the Return is reached only with a filled table.
	Dim dt As clsDtPosTillCounts

	' SQL building sits inside the same Try as the database work, so a bad column name or sort
	' expression is wrapped the same way as a database error.
	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		' The column order here matches m_astrTillCountColumns, and Fill maps the result into the
		' typed table by these names.
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			' A parameter must be named "@" plus a known column, in any letter case;
			' "@denominationid" gives "DenominationID", while an unknown or unprefixed name throws
			' before any connection is opened.
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			' Only the checked column name and the parameter's own name go into the SQL text; the
			' value itself travels as a parameter.
			asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
		Next
		If asParameters.Count > 0 Then
			' With no parameters the WHERE is omitted and every row is read; "@DenominationID" and
			' "@Count" give " WHERE [DenominationID] = @DenominationID AND [Count] = @Count".
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Add order by
		strSQL += " ORDER BY " & TillCountOrderBy(strOrderBy)

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			' The sort string was resolved before this point, so an empty or invalid sort
			' expression fails without touching the database; the Using disposes the connection
			' even when Fill throws.
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				' Timeout in seconds for the single SELECT; a slower query raises a SqlException
				' that the Catch below wraps.
				SQLcmd.CommandTimeout = 30
				' The caller's own SqlParameter objects are added here, and their names match the
				' WHERE text because that text was built from them.
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data table
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					' A new typed table on each call, so a query that matches nothing returns an
					' empty table rather than Nothing.
					dt = New clsDtPosTillCounts
					' The connection is already open, so Fill leaves it open and the Using block
					' closes it afterwards.
					SDA.Fill(dt)
				End Using
			End Using
			' Closed before disposal; if an exception skips this line, the Using still closes the
			' connection.
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		' A thread abort is passed on as is rather than wrapped, so callers see the abort itself.
		Throw

	Catch ex As Exception
		' Every table reader in this file uses the GetDataTable prefix, so the inner exception and
		' stack trace are what tell the overloads apart.
		Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return dt

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataTableLike 
' Purpose:      Gets all records from the PosTillCounts table using 'LIKE' search 
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
  As clsDtPosTillCounts

	Dim dt As clsDtPosTillCounts

	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		' No ORDER BY is added in this variant, so the row order is whatever the server returns.
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			' String values are matched with LIKE, so the caller supplies any wildcards: a value
			' of "1%" for "@Count" gives "[Count] LIKE @Count", and without wildcards LIKE acts as
			' an exact match except for pattern characters such as "_" in the value.
			If TypeOf sp.Value Is String Then
				asParameters.Add("[" & strColumn & "] LIKE " & sp.ParameterName)
			Else
				' Any other value, including Nothing or DBNull.Value, is compared with "=", since
				' neither is a String.
				asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
			End If
		Next
		If asParameters.Count > 0 Then
			' Mixed filters are joined with AND, e.g. "[Count] LIKE @Count AND [TillCountID] =
			' @TillCountID".
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data table
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					dt = New clsDtPosTillCounts
					SDA.Fill(dt)
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return dt

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataTableLikeSort 
' Purpose:      Gets all records from the PosTillCounts table using 'LIKE' search and sort
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
  As clsDtPosTillCounts

	Dim dt As clsDtPosTillCounts

	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			' The same LIKE or "=" choice as GetDataTableLike, made per parameter from the runtime
			' type of its Value.
			If TypeOf sp.Value Is String Then
				asParameters.Add("[" & strColumn & "] LIKE " & sp.ParameterName)
			Else
				asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
			End If
		Next
		If asParameters.Count > 0 Then
			' The sort is appended after the filter; an empty strOrderBy is rejected by
			' TillCountOrderBy and a Nothing one cannot be split, so both end in the
			' ApplicationException from the Catch.
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Add order by
		strSQL += " ORDER BY " & TillCountOrderBy(strOrderBy)

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data table
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					dt = New clsDtPosTillCounts
					SDA.Fill(dt)
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return dt

End Function

#End Region

#Region " TillCountID Methods "

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataTable 
' Purpose:      Gets the records from the PosTillCounts table with the given TillCountID
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataTable(ByVal intTillCountID As Integer) As clsDtPosTillCounts

	Dim dt As clsDtPosTillCounts

	Try

		'Build sql
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				' AddWithValue infers an Int parameter from the Integer argument; an ID that
				' matches no row just yields an empty table.
				SQLcmd.Parameters.AddWithValue("@TillCountID", intTillCountID)

				'Fill a data table
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					dt = New clsDtPosTillCounts
					SDA.Fill(dt)
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return dt

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataTableSort 
' Purpose:      Gets the records from the PosTillCounts table with the given TillCountID using sort
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intTillCountID As Integer) _
  As clsDtPosTillCounts

	Dim dt As clsDtPosTillCounts

	Try

		'Build sql
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID ORDER BY " _
	& TillCountOrderBy(strOrderBy)

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			' The sort string was checked while the SQL was built, so an expression such as "Count
			' DOWN" fails before this connection opens.
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				' There is only the single ID filter, so the sort matters only if more than one
				' row shares this TillCountID.
				SQLcmd.Parameters.AddWithValue("@TillCountID", intTillCountID)

				'Fill a data table
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					dt = New clsDtPosTillCounts
					SDA.Fill(dt)
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return dt

End Function
#End Region

#Region " DataSet Select Methods "

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSet 
' Purpose:      Gets all records from the PosTillCounts table
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSet() As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			' No filter and no parameters, so the whole table is read.
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					' Fill puts the rows in the set's table named "PosTillCounts", creating a
					' table by that name if the set has none; an empty result leaves that table
					' with no rows.
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSetSort 
' Purpose:      Gets all records from the PosTillCounts table using sort
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] ORDER BY " _
	& TillCountOrderBy(strOrderBy)

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			' All rows, ordered by the checked sort list; e.g. "TotalValue desc" becomes "ORDER BY
			' [TotalValue] DESC".
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSet 
' Purpose:      Gets all records from the PosTillCounts table matching the parameters
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
  As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			' Equality only, whatever the value type, unlike GetDataSetLike; a String value
			' containing "%" is compared literally.
			asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
		Next
		If asParameters.Count > 0 Then
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				' SqlClient binds parameters by name, so their order in the collection does not
				' have to follow the order of the WHERE terms.
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		' Every data-set reader here uses the GetDataSet prefix, except GetRecord, which uses its
		' own.
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSetSort 
' Purpose:      Gets all records from the PosTillCounts table matching the parameters using sort
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			' Exact matches followed by the ORDER BY below; e.g. "@fldSalesShiftID" with sort
			' "DenominationID" reads the rows whose fldSalesShiftID equals the value, ordered by
			' [DenominationID].
			asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
		Next
		If asParameters.Count > 0 Then
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Add order by
		strSQL += " ORDER BY " & TillCountOrderBy(strOrderBy)

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSetLike 
' Purpose:      Gets all records from the PosTillCounts table using 'LIKE' search 
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
  As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			' As in GetDataTableLike, a String Value selects LIKE, while an Integer value such as
			' 3 for "@DenominationID" still gives "=".
			If TypeOf sp.Value Is String Then
				asParameters.Add("[" & strColumn & "] LIKE " & sp.ParameterName)
			Else
				asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
			End If
		Next
		If asParameters.Count > 0 Then
			' This variant adds no sort; GetDataSetLikeSort takes the same filters with an ORDER
			' BY.
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSetLikeSort 
' Purpose:      Gets all records from the PosTillCounts table using 'LIKE' search and sort
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
  As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			If TypeOf sp.Value Is String Then
				asParameters.Add("[" & strColumn & "] LIKE " & sp.ParameterName)
			Else
				asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
			End If
		Next
		If asParameters.Count > 0 Then
			' The sort comes after the LIKE and "=" filters, and its column names pass the same
			' fixed-list check as the filter names.
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Add order by
		strSQL += " ORDER BY " & TillCountOrderBy(strOrderBy)

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					' Rows go into the same named table as in the other set readers, so callers
					' read every set result the same way.
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

#End Region

#Region " DataSet TillCountID Methods "

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSet 
' Purpose:      Gets the records from the PosTillCounts table with the given TillCountID
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSet(ByVal intTillCountID As Integer) As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				' The same single-ID query as GetDataTable(Integer), but the rows go into a set.
				SQLcmd.Parameters.AddWithValue("@TillCountID", intTillCountID)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetDataSetSort 
' Purpose:      Gets the records from the PosTillCounts table with the given TillCountID using sort
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intTillCountID As Integer) _
  As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID ORDER BY " _
	& TillCountOrderBy(strOrderBy)

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			' Both the ID filter and the checked sort are already part of the SQL text before the
			' connection opens.
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				SQLcmd.Parameters.AddWithValue("@TillCountID", intTillCountID)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

#End Region

#Region " Record Methods "

'----------------------------------------------------------------------------------------------------
' Procedure:    GetRecord 
' Purpose:      Gets the record from the PosTillCounts table with the given TillCountID
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetRecord(ByVal intTillCountID As Integer) As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				' Despite the name, the result is a whole set; the caller reads the row from its
				' PosTillCounts table, which is empty when no row has this ID.
				SQLcmd.Parameters.AddWithValue("@TillCountID", intTillCountID)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		' Errors from this overload carry the GetRecord prefix rather than GetDataSet.
		Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    GetRecord 
' Purpose:      Gets the records from the PosTillCounts table matching the parameters
'----------------------------------------------------------------------------------------------------
Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
  As clsDsPosTillCounts

	Dim ds As clsDsPosTillCounts

	Try

		'Build sql
		Dim asParameters As New System.Collections.Generic.List(Of String)
		Dim strSQL As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"

		'Apply parameters
		For Each sp As SqlClient.SqlParameter In aspParams
			Dim strColumn As String = TillCountParameterColumn(sp.ParameterName)
			' Equality filters only, as in GetDataSet with parameters; every matching row lands in
			' the returned set, not just the first.
			asParameters.Add("[" & strColumn & "] = " & sp.ParameterName)
		Next
		If asParameters.Count > 0 Then
			strSQL += " WHERE " & Join(asParameters.ToArray(), " AND ")
		End If

		'Open connection
		Using SQLconn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			SQLconn.Open()

			'Open command
			Using SQLcmd As New SqlClient.SqlCommand(strSQL, SQLconn)
				SQLcmd.CommandTimeout = 30
				SQLcmd.Parameters.AddRange(aspParams)

				'Fill a data set
				Using SDA As New SqlClient.SqlDataAdapter(SQLcmd)
					ds = New clsDsPosTillCounts
					SDA.Fill(ds, "PosTillCounts")
				End Using
			End Using
			SQLconn.Close()
		End Using

	Catch ex As System.Threading.ThreadAbortException
		Throw

	Catch ex As Exception
		Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error " & _
		  "retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
	End Try

	Return ds

End Function

#End Region

#Region " Column Helpers "

''' <summary>
''' The only column names allowed into WHERE and ORDER BY text; the helpers return the spelling
''' stored here, which is also the SELECT's order.
''' </summary>
Private Shared ReadOnly m_astrTillCountColumns() As String = New String() _
  {"TillCountID", "fldSalesShiftID", "DenominationID", "Count", "Value", "TotalValue"}

'----------------------------------------------------------------------------------------------------
' Procedure:    TillCountColumn 
' Purpose:      Returns the PosTillCounts column with the given name
'----------------------------------------------------------------------------------------------------
Private Shared Function TillCountColumn(ByVal strName As String) As String
	' Linear search with an ordinal, case-insensitive comparison: "totalvalue" returns
	' "TotalValue", so the SQL always carries this list's spelling.
	For Each strColumn As String In m_astrTillCountColumns
		If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then
			Return strColumn
		End If
	Next
	' Reached for any other name, including an empty string or Nothing, since String.Equals with
	' Nothing is False.
	Throw New ApplicationException("Unknown column: " & strName)
End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    TillCountParameterColumn 
' Purpose:      Returns the PosTillCounts column named by the given parameter name
'----------------------------------------------------------------------------------------------------
Private Shared Function TillCountParameterColumn(ByVal strParameterName As String) As String
	' The leading "@" is required because the column is taken from the rest of the name; "Count"
	' without it throws, and "@" alone leaves an empty name that TillCountColumn rejects.
	If Not strParameterName.StartsWith("@") Then
		Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & strParameterName)
	End If
	Return TillCountColumn(strParameterName.Substring(1))
End Function

'----------------------------------------------------------------------------------------------------
' Procedure:    TillCountOrderBy 
' Purpose:      Builds an order by list of PosTillCounts columns with optional ASC or DESC
'----------------------------------------------------------------------------------------------------
Private Shared Function TillCountOrderBy(ByVal strOrderBy As String) As String
	Dim asTerms As New System.Collections.Generic.List(Of String)
	' Split on commas only: "Count, Value DESC" gives the terms "Count" and " Value DESC", and
	' each is checked on its own.
	For Each strTerm As String In strOrderBy.Split(","c)
		' Blanks, tabs and line breaks separate a name from its direction, and RemoveEmptyEntries
		' lets repeated or surrounding whitespace pass.
		Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
		  StringSplitOptions.RemoveEmptyEntries)
		' Each term must be a name, or a name plus a direction: an empty term from "Count," or
		' ",Count" has no parts and throws, as does "Count DESC extra" with three.
		If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
			Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
		End If
		Dim strName As String = astrParts(0)
		' One pair of surrounding brackets is stripped, so "[Value]" and "Value" are treated
		' alike; the length test keeps a lone "[" from being cut, and that name then fails the
		' column check.
		If strName.Length > 1 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then
			strName = strName.Substring(1, strName.Length - 2)
		End If
		' The name is re-bracketed in its canonical spelling, so the only caller text that reaches
		' the SQL is a direction that passes the next check.
		Dim strSort As String = "[" & TillCountColumn(strName) & "]"
		If astrParts.Length = 2 Then
			' The direction is case-insensitive, so "desc" becomes "DESC"; any word other than ASC
			' or DESC throws.
			Dim strDirection As String = astrParts(1).ToUpperInvariant()
			If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' A term without a direction stays bare and sorts ascending, which is the SQL default.
			strSort &= " " & strDirection
		End If
		asTerms.Add(strSort)
	Next
	' Example: " count desc,[TillCountID]" yields "[Count] DESC, [TillCountID]".
	Return Join(asTerms.ToArray(), ", ")
End Function

#End Region

End Class 
