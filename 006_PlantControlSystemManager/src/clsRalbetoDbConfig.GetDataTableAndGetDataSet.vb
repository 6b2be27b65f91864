' Reads rows of the Config table (fldConfigKey, fldConfigValue) from the database named by
' modGlobals.Connection.RalbetoConnectionString and returns them in a fresh clsRalbetoDtConfig
' table or clsRalbetoDsConfig set. Each query method builds its SELECT text, opens its own
' connection, runs one command with a 15-second timeout and lets a SqlDataAdapter fill the new
' result, so calls share no state and need no set order. Filtered variants turn each
' SqlParameter's name into a column test joined by AND, Like variants use LIKE for string values,
' and Sort variants append an ORDER BY list that SafeOrderBy must accept first. Every failure
' other than a thread abort, including a rejected name or sort list, reaches the caller as an
' ApplicationException wrapping the original.
Partial Friend NotInheritable Class clsRalbetoDbConfig

#Region "Methods for returning DataTable"
	''' <summary>
	''' Unfiltered read: returns every Config row in whatever order the server yields, since no
	''' ORDER BY is sent; an empty table comes back when Config has no rows.
	''' </summary>
	Friend Shared Function GetDataTable() As clsRalbetoDtConfig
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
			' A new connection per call, disposed by the Using block, so nothing stays open
			' between calls.
			Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				Conn.Open()
				Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
					' The timeout is in seconds; a query that runs longer raises a SqlException,
					' which the catch below wraps.
					Cmd.CommandTimeout = 15

					Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
						' Assigning to the function name sets the return value; Fill then adds the
						' rows using the connection already opened above and leaves it open.
						GetDataTable = New clsRalbetoDtConfig
						Adapter.Fill(GetDataTable)
					End Using
				End Using
				' Disposal at End Using also closes the connection, so it is closed even when Fill
				' throws and this line is skipped.
				Conn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Rethrown as is so a thread abort is not turned into the ApplicationException below.
			Throw
		Catch ex As Exception
			' Wraps connection, timeout and SQL errors alike, keeping the original as
			' InnerException and appending its message to a fixed prefix.
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Same read as the unfiltered GetDataTable but sorted; a list such as "fldConfigKey DESC" is
	''' accepted, while Nothing or "" throws before any connection is opened.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtConfig
		Try
			Dim strSQL As String
			' SafeOrderBy runs inside the Try, so its rejection reaches the caller as an
			' ApplicationException wrapping the one SafeOrderBy threw.
			strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] ORDER BY " & SafeOrderBy(strOrderBy)
			Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				Conn.Open()
				Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
					Cmd.CommandTimeout = 15

					Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
						GetDataTableSort = New clsRalbetoDtConfig
						Adapter.Fill(GetDataTableSort)
					End Using
				End Using
				Conn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Equality filter: each parameter both names a column and carries the value that column must
	''' equal. With no parameters the query has no WHERE and returns all rows.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDtConfig
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Checked before any connection is opened, so one bad name aborts the whole call
				' and no query is sent.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends, so "@fldConfigKey" yields "[fldConfigKey] =
				' @fldConfigKey". The trimmed text must name a real Config column or SQL Server
				' rejects the statement.
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				' Example: parameters @fldConfigKey and @fldConfigValue give "... WHERE
				' [fldConfigKey] = @fldConfigKey AND [fldConfigValue] = @fldConfigValue".
				strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strSQL, cn)
					cmd.CommandTimeout = 15
					' The caller's parameter objects are attached directly, so their names are
					' what bind to the placeholders written into the WHERE text above.
					cmd.Parameters.AddRange(aspParams)
					Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
						GetDataTable = New clsRalbetoDtConfig
						Adapter.Fill(GetDataTable)
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
  ''' <summary>
  ''' Combines the equality filter with a checked sort list, using the same parameter rules as the
  ''' ParamArray GetDataTable.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDtConfig
    Try
      Dim strWhere As New List(Of String)
      Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If strWhere.Count > 0 Then
        strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
      End If
      ' ORDER BY must follow WHERE in the statement, so this append has to stay after the filter
      ' is joined.
      strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cn.Open()
        Using cmd As New SqlClient.SqlCommand(strSQL, cn)
          cmd.CommandTimeout = 15
          cmd.Parameters.AddRange(aspParams)
          Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
            GetDataTableSort = New clsRalbetoDtConfig
            Adapter.Fill(GetDataTableSort)
          End Using
        End Using
        cn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
        ex.Message, ex)
    End Try
  End Function
	'Searches using LIKE operator.
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDtConfig
		' Like search: otherwise the same as the ParamArray GetDataTable, except that string
		' values switch the test from = to LIKE.
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The SQL adds no wildcards, so a caller who wants a prefix match passes a value
				' such as "abc%"; a string without % or _ matches almost like =.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, dates, DBNull and Nothing all fall here; under SQL Server's default
					' ANSI_NULLS setting, = against DBNull matches no row.
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strSQL, cn)
					cmd.CommandTimeout = 15
					cmd.Parameters.AddRange(aspParams)
					Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
						GetDataTableLike = New clsRalbetoDtConfig
						Adapter.Fill(GetDataTableLike)
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
  ''' <summary>
  ''' Like search plus a checked sort list; the WHERE rules match GetDataTableLike and ORDER BY is
  ''' appended after them.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDtConfig
    Try
      Dim strWhere As New List(Of String)
      Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If strWhere.Count > 0 Then
        strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
      End If
      ' Appended only after the WHERE text is complete, as SQL requires.
      strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cn.Open()
        Using cmd As New SqlClient.SqlCommand(strSQL, cn)
          cmd.CommandTimeout = 15
          cmd.Parameters.AddRange(aspParams)
          Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
            GetDataTableLikeSort = New clsRalbetoDtConfig
            Adapter.Fill(GetDataTableLikeSort)
          End Using
        End Using
        cn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
        ex.Message, ex)
    End Try
  End Function
	''' <summary>
	''' Key lookup: returns the rows whose fldConfigKey equals strfldConfigKey, or an empty table
	''' when none does.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal strfldConfigKey As String) As clsRalbetoDtConfig
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"
			Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				Conn.Open()
				Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
					Cmd.CommandTimeout = 15
					' A Nothing key leaves the parameter without a value, which SQL Server rejects
					' as not supplied, so the call fails with the wrapped exception instead of
					' returning an empty table.
					Cmd.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

					Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
						GetDataTable = New clsRalbetoDtConfig
						Adapter.Fill(GetDataTable)
					End Using
				End Using
				Conn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
  ''' <summary>
  ''' A second String argument selects this overload rather than the ParamArray one, since a String
  ''' cannot stand in for a SqlParameter.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldConfigKey As String) As clsRalbetoDtConfig
    Try
      Dim strSQL As String
      ' The WHERE fixes one key, so the sort only changes the result when several rows carry that
      ' same key.
      strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey" & " ORDER BY " & SafeOrderBy(strOrderBy)
      Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        Conn.Open()
        Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
          Cmd.CommandTimeout = 15
          Cmd.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

          Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
            GetDataTableSort = New clsRalbetoDtConfig
            Adapter.Fill(GetDataTableSort)
          End Using
        End Using
        Conn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbConfig.GetDataTable: Error retrieving data from table ""Config"": " & _
        ex.Message, ex)
    End Try
  End Function
#End Region

#Region "Methods for returning DataSet"
	'Returns DataSet with typed DataTable.
	Friend Overloads Shared Function GetDataSet() As clsRalbetoDsConfig
		' Same unfiltered query as GetDataTable, but the rows land in a new clsRalbetoDsConfig
		' DataSet.
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
			Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				Conn.Open()
				Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
					Cmd.CommandTimeout = 15

					Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
						GetDataSet = New clsRalbetoDsConfig
						' Rows go into the DataSet table named "Config"; Fill creates a table by
						' that name if the set has none, so the name must match for the typed
						' table to receive them.
						Adapter.Fill(GetDataSet, "Config")
					End Using
				End Using
				Conn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Sorted read of all rows into the DataSet, with strOrderBy checked by SafeOrderBy first.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsConfig
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] ORDER BY " & SafeOrderBy(strOrderBy)
			Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				Conn.Open()
				Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
					Cmd.CommandTimeout = 15

					Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
						GetDataSetSort = New clsRalbetoDsConfig
						Adapter.Fill(GetDataSetSort, "Config")
					End Using
				End Using
				Conn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Equality filter into a DataSet; its WHERE building matches the ParamArray GetDataTable, so
	''' both must change together to stay consistent.
	''' </summary>
	Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsConfig
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Same mapping as before: the parameter name minus '@' becomes the bracketed
				' column name.
				strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strSQL, cn)
					cmd.CommandTimeout = 15
					' Placeholders written into the WHERE text bind by name to these attached
					' parameters.
					cmd.Parameters.AddRange(aspParams)
					Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
						GetDataSet = New clsRalbetoDsConfig
						Adapter.Fill(GetDataSet, "Config")
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
  ''' <summary>
  ''' Equality filter plus a checked sort list, filling the DataSet's "Config" table.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsConfig
    Try
      Dim strWhere As New List(Of String)
      Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If strWhere.Count > 0 Then
        strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
      End If
      ' Must come after the optional WHERE, so this order cannot be swapped.
      strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        cn.Open()
        Using cmd As New SqlClient.SqlCommand(strSQL, cn)
          cmd.CommandTimeout = 15
          cmd.Parameters.AddRange(aspParams)
          Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
            GetDataSetSort = New clsRalbetoDsConfig
            Adapter.Fill(GetDataSetSort, "Config")
          End Using
        End Using
        cn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
        ex.Message, ex)
    End Try
  End Function
	'Returns DataSet with typed DataTable. Searches using LIKE.
	Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsConfig
		' Like search into a DataSet; string values use LIKE with caller-supplied wildcards, all
		' other values use =.
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Chosen per parameter from the value's runtime type, so one call can mix LIKE and
				' = tests.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strSQL, cn)
					cmd.CommandTimeout = 15
					cmd.Parameters.AddRange(aspParams)
					Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
						GetDataSetLike = New clsRalbetoDsConfig
						Adapter.Fill(GetDataSetLike, "Config")
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Like search plus a checked sort list, filling the DataSet's "Config" table.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsRalbetoDsConfig
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSQL += " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			' Appended after the WHERE text; a sort list SafeOrderBy rejects aborts the call
			' before the connection opens.
			strSQL += " ORDER BY " & SafeOrderBy(strOrderBy)

			Using cn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cn.Open()
				Using cmd As New SqlClient.SqlCommand(strSQL, cn)
					cmd.CommandTimeout = 15
					cmd.Parameters.AddRange(aspParams)
					Using Adapter As New System.Data.SqlClient.SqlDataAdapter(cmd)
						GetDataSetLikeSort = New clsRalbetoDsConfig
						Adapter.Fill(GetDataSetLikeSort, "Config")
					End Using
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
	'Returns DataSet with typed DataTable.
	Friend Overloads Shared Function GetDataSet(ByVal strfldConfigKey As String) As clsRalbetoDsConfig
		' Key lookup into a DataSet; the "Config" table is empty when no row has the key.
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"
			Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				Conn.Open()
				Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
					Cmd.CommandTimeout = 15
					' As in the table version, a Nothing key makes SQL Server reject the missing
					' parameter value, which surfaces as the wrapped exception.
					Cmd.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

					Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
						GetDataSet = New clsRalbetoDsConfig
						Adapter.Fill(GetDataSet, "Config")
					End Using
				End Using
				Conn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
				ex.Message, ex)
		End Try
	End Function
  ''' <summary>
  ''' Key lookup with sort into a DataSet; two String arguments select this overload rather than the
  ''' ParamArray one.
  ''' </summary>
  Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldConfigKey As String) As clsRalbetoDsConfig
    Try
      Dim strSQL As String
      ' The key is still passed as a parameter; only the checked sort list is pasted into the
      ' text.
      strSQL = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey" & " ORDER BY " & SafeOrderBy(strOrderBy)
      Using Conn As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        Conn.Open()
        Using Cmd As New SqlClient.SqlCommand(strSQL, Conn)
          Cmd.CommandTimeout = 15
          Cmd.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)

          Using Adapter As New SqlClient.SqlDataAdapter(Cmd)
            GetDataSetSort = New clsRalbetoDsConfig
            Adapter.Fill(GetDataSetSort, "Config")
          End Using
        End Using
        Conn.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbConfig.GetDataSet: Error retrieving data from table ""Config"": " & _
        ex.Message, ex)
    End Try
  End Function
#End Region

	'Allows only comma-separated column names, each optionally followed by ASC or DESC, in an ORDER BY list.
	Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
		' \w covers letters, digits and underscore in names; only ASC or DESC may follow a name.
		' Quotes, semicolons, parentheses and hyphens fail. Nothing, "" and a value of only
		' spaces all throw, because each item needs a column name.
		If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
			' Nothing concatenates as empty text here. Since every caller calls this inside its
			' Try, callers see this exception as the InnerException of their own
			' ApplicationException.
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		' Returned unchanged, without added brackets, so an accepted list such as "fldConfigValue
		' ASC, fldConfigKey" goes straight into the SQL text and must name real Config columns.
		Return strOrderBy
	End Function

End Class
