' Reads rows of the ProductionEvents table into typed datasets, typed tables or single rows, and
' every query selects the same five columns. Each reader starts from a fixed SELECT, may add a
' WHERE built from the SqlParameter names it is given and may add an ORDER BY, then fills the
' result through a SqlDataAdapter. GetRecord and GetRecordLike open their own connection from
' Connection.PcsConnectionString, and the other methods run on the connection the caller passes.
' Before any SQL is built, the private helpers CheckParameterNames and OrderByClause check
' caller-supplied identifiers against mastrColumns, while values reach the server only as
' parameters.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductionEvents

#Region "GetRecord()"
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
		Try
			' Runs before any SQL is built, so an unknown column name fails with an "Unknown
			' column" error before the database is contacted.
			CheckParameterNames(aspParams)
			Dim clsDs As clsDsProductionEvents = Nothing
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			' This column list must stay in step with mastrColumns and with what
			' clsDsProductionEvents expects, and every method in this class repeats it.
			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            ' Each parameter adds one equality test. With @fldOperatorCode and
            ' @fldProductionEventAcknowledged the result is WHERE [fldOperatorCode] =
            ' @fldOperatorCode AND [fldProductionEventAcknowledged] =
            ' @fldProductionEventAcknowledged. The tests are joined only with AND, so a row must
            ' pass all of them.
            For Each p As SqlParameter In aspParams
				' CheckParameterNames skips names without @, so they are rejected here instead; a
				' T-SQL placeholder also needs the @ for the parameter to bind.
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				' Trim removes @ from both ends to form the bracketed column name, while the
				' untrimmed name stays in the SQL as the placeholder that the same SqlParameter
				' fills.
				astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
			Next

			' With no parameters the list is empty and no WHERE is added, so every row is read
			' rather than none.
			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' The connection lives only for this call, and End Using disposes it even when Open or
			' Fill throws.
			Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
				cnDatabase.Open()

				Using cmdDatabase As New SqlCommand(strSql, cnDatabase)
					' After thirty seconds a running query is abandoned with a SqlException, which
					' the outer Catch wraps.
					cmdDatabase.CommandTimeout = 30
					' The caller's SqlParameter objects are added as they are, so the server sees
					' their types, sizes and values unchanged.
					cmdDatabase.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdDatabase)
						clsDs = New clsDsProductionEvents
						' Filling by the name ProductionEvents puts the rows into that table of
						' the dataset instead of a default table called Table.
						daData.Fill(clsDs, "ProductionEvents")
					End Using
				End Using

				' Dispose at End Using would also close the connection; this explicit Close runs
				' only on the success path.
				cnDatabase.Close()
			End Using

			Return clsDs

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetRecord: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function
#End Region

#Region "GetRecordLike()"
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
		Try
			CheckParameterNames(aspParams)
			Dim clsDs As clsDsProductionEvents = Nothing
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            For Each p As SqlParameter In aspParams
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				' The choice follows the .NET type of Value, not the SqlDbType. A string Value
				' gets LIKE whatever SqlDbType is set, and a DBNull value gets =.
				If TypeOf p.Value Is String Then
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " LIKE " & p.ParameterName)
				Else
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
				End If
			Next

			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cnDatabase As New SqlConnection(Connection.PcsConnectionString)
				cnDatabase.Open()

				Using cmdDatabase As New SqlCommand(strSql, cnDatabase)
					cmdDatabase.CommandTimeout = 30
					cmdDatabase.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdDatabase)
						clsDs = New clsDsProductionEvents
						daData.Fill(clsDs, "ProductionEvents")
					End Using
				End Using

				cnDatabase.Close()
			End Using

			Return clsDs

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetRecord: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function
#End Region

#Region "GetDataRow()"
	''' <summary>
	''' Reads the whole table on the caller's connection and returns its first row, or Nothing when
	''' the table is empty. The SELECT has no ORDER BY, so the server decides which row comes first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProductionEvents
		Try
			Dim clsDr As clsDrProductionEvents = Nothing
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

			' Fill opens a closed connection and closes it again afterwards, and it leaves an
			' already open connection open, so the caller keeps control of the connection in both
			' cases.
			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30

				Using daData As New SqlDataAdapter(cmdDatabase)
					' The table only holds the results while the method runs; only its first row
					' is returned.
					Using dtData As New clsDtProductionEvents
						daData.Fill(dtData)
						' The Rows.Count test guards the index, so an empty result returns Nothing
						' instead of throwing.
						If dtData.Rows.Count > 0 Then clsDr = CType(dtData.Rows(0), clsDrProductionEvents)
					End Using
				End Using
			End Using

			Return clsDr

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses the same equality filter as GetRecord, but runs on the caller's connection and returns
	''' at most one row. When several rows match, the first one the server sends is taken, so a
	''' caller that needs one particular row should filter on fldProductionEventID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductionEvents
		Try
			CheckParameterNames(aspParams)
			Dim clsDr As clsDrProductionEvents = Nothing
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            For Each p As SqlParameter In aspParams
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
			Next

			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				cmdDatabase.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdDatabase)
					Using dtData As New clsDtProductionEvents
						daData.Fill(dtData)
						' Any further matching rows are read into the table and then discarded.
						If dtData.Rows.Count > 0 Then clsDr = CType(dtData.Rows(0), clsDrProductionEvents)
					End Using
				End Using
			End Using

			Return clsDr

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE rule of GetRecordLike with the single-row result of GetDataRow, so a
	''' wildcard that matches many rows still yields only the first.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductionEvents
		Try
			CheckParameterNames(aspParams)
			Dim clsDr As clsDrProductionEvents = Nothing
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            For Each p As SqlParameter In aspParams
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				If TypeOf p.Value Is String Then
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " LIKE " & p.ParameterName)
				Else
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
				End If
			Next

			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				cmdDatabase.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdDatabase)
					Using dtData As New clsDtProductionEvents
						daData.Fill(dtData)
						If dtData.Rows.Count > 0 Then clsDr = CType(dtData.Rows(0), clsDrProductionEvents)
					End Using
				End Using
			End Using

			Return clsDr

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Looks up one event by its fldProductionEventID. The id is bound as a parameter and the SQL
	''' text is fixed, so this overload needs no name checks.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
	 ByVal lngfldProductionEventID As Int64) As clsDrProductionEvents
		Try
			Dim clsDr As clsDrProductionEvents = Nothing
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]" & _
			 " WHERE [fldProductionEventID] = @fldProductionEventID"

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30

				' AddWithValue infers the SQL type from the Int64 value, which maps to bigint.
				cmdDatabase.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

				Using daData As New SqlDataAdapter(cmdDatabase)
					Using dtData As New clsDtProductionEvents
						daData.Fill(dtData)
						' An id that does not exist returns Nothing.
						If dtData.Rows.Count > 0 Then clsDr = CType(dtData.Rows(0), clsDrProductionEvents)
					End Using
				End Using
			End Using

			Return clsDr

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataRow: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function
#End Region

#Region "GetDataTable()"
	''' <summary>
	''' Returns every row of the table in a new clsDtProductionEvents, in whatever order the server
	''' produces. An empty table gives an empty result, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProductionEvents
		Try
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Works like GetDataTable but sorts by strOrderBy, a comma-separated list of column names,
	''' each optionally followed by ASC or DESC. OrderByClause rebuilds the text before it is
	''' appended, so only known column names and those two keywords reach the SQL.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection) As clsDtProductionEvents
		Try
			' An empty or malformed sort string throws here, before the query is built, and the
			' Catch wraps the error.
			strOrderBy = OrderByClause(strOrderBy)
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]" & _
			 " ORDER BY " & strOrderBy

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns, as a table, all rows whose columns equal every parameter value; with no parameters
	''' there is no WHERE and the full table comes back.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
		Try
			CheckParameterNames(aspParams)
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            For Each p As SqlParameter In aspParams
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
			Next

			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				cmdDatabase.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters as the GetDataTable overload above does, then sorts. The sort text comes first in
	''' the argument list because Visual Basic requires the ParamArray to be last.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
		Try
			CheckParameterNames(aspParams)
			strOrderBy = OrderByClause(strOrderBy)
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            For Each p As SqlParameter In aspParams
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
			Next

			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			' ORDER BY must follow WHERE, so it is appended only after the filters have been
			' joined.
			strSql &= " ORDER BY " & strOrderBy

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				cmdDatabase.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Table form of GetRecordLike: string values are matched with LIKE and all other values with
	''' =.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
		Try
			CheckParameterNames(aspParams)
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            For Each p As SqlParameter In aspParams
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				If TypeOf p.Value Is String Then
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " LIKE " & p.ParameterName)
				Else
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
				End If
			Next

			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				cmdDatabase.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Filters with LIKE and then sorts; as in GetDataTableSort, the WHERE is built first and the
	''' rebuilt ORDER BY is appended last.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
		Try
			CheckParameterNames(aspParams)
			strOrderBy = OrderByClause(strOrderBy)
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String
			Dim astrWhere As New List(Of String)

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

            For Each p As SqlParameter In aspParams
				If p.ParameterName.StartsWith("@") = False Then _
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

				If TypeOf p.Value Is String Then
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " LIKE " & p.ParameterName)
				Else
					astrWhere.Add("[" & p.ParameterName.Trim("@"c) & "]" & " = " & p.ParameterName)
				End If
			Next

			If astrWhere.Count > 0 _
			 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			strSql &= " ORDER BY " & strOrderBy

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				cmdDatabase.Parameters.AddRange(aspParams)

				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a table holding the row with the given id, or an empty table when there is none,
	''' whereas GetDataRow returns Nothing in that case.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	 ByVal lngfldProductionEventID As Int64) As clsDtProductionEvents
		Try
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]" & _
			 " WHERE [fldProductionEventID] = @fldProductionEventID"

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30

				cmdDatabase.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Looks up by id and adds an ORDER BY; the sort text is still validated and applied even
	''' though the filter selects on a single id.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngfldProductionEventID As Int64) As clsDtProductionEvents
		Try
			strOrderBy = OrderByClause(strOrderBy)
			Dim clsDt As clsDtProductionEvents
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]" & _
			 " WHERE [fldProductionEventID] = @fldProductionEventID" & _
			 " ORDER BY " & strOrderBy

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30

				cmdDatabase.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDt = New clsDtProductionEvents
					daData.Fill(clsDt)
				End Using
			End Using

			Return clsDt

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataTable: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function
#End Region

#Region "GetDataSet()"
	''' <summary>
	''' Fills the whole table into a new clsDsProductionEvents on the caller's connection, using its
	''' ProductionEvents table as GetRecord does.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProductionEvents
		Try
			Dim clsDs As clsDsProductionEvents
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]"

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDs = New clsDsProductionEvents
					daData.Fill(clsDs, "ProductionEvents")
				End Using
			End Using

			Return clsDs

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Dataset form of GetDataTableSort: the validated ORDER BY is the only clause added to the
	''' fixed SELECT.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	 ByVal scConnection As SqlConnection) As clsDsProductionEvents
		Try
			strOrderBy = OrderByClause(strOrderBy)
			Dim clsDs As clsDsProductionEvents
			Dim strSql As String

			strSql = _
			 "SELECT [fldProductionEventID], " & _
			 "[fldProductionEventDate], " & _
			 "[fldOperatorCode], " & _
			 "[fldProductionEventNote], " & _
			 "[fldProductionEventAcknowledged]" & _
			 " FROM [ProductionEvents]" & _
			 " ORDER BY " & strOrderBy

			Using cmdDatabase As New SqlCommand(strSql, scConnection)
				cmdDatabase.CommandTimeout = 30
				Using daData As New SqlDataAdapter(cmdDatabase)
					clsDs = New clsDsProductionEvents
					daData.Fill(clsDs, "ProductionEvents")
				End Using
			End Using

			Return clsDs

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.GetDataSet: " & _
			 "Error retrieving data from table ""ProductionEvents"": " & _
			 ex.Message, ex)
		End Try
	End Function
#End Region

	''' <summary>
	''' Holds the column names accepted from callers, in their canonical spelling. ColumnName
	''' searches this list, so a column added to the SELECT strings must also be added here before
	''' anyone can filter or sort on it.
	''' </summary>
	Private Shared ReadOnly mastrColumns() As String = { _
	 "fldProductionEventID", _
	 "fldProductionEventDate", _
	 "fldOperatorCode", _
	 "fldProductionEventNote", _
	 "fldProductionEventAcknowledged"}

	''' <summary>
	''' Finds a name in mastrColumns ignoring case and returns the list's spelling, so
	''' "FLDOPERATORCODE" returns "fldOperatorCode". A name not in the list, including an empty one,
	''' throws.
	''' </summary>
	Private Shared Function ColumnName(ByVal strName As String) As String
		For Each strColumn As String In mastrColumns
			If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return strColumn
		Next
		Throw New ApplicationException("Unknown column: " & strName)
	End Function

	''' <summary>
	''' Checks only the names of parameters that start with @; the callers' loops reject the others.
	''' ColumnName's return value is ignored, so its exception is the only effect. A Nothing array
	''' returns without any check.
	''' </summary>
	Private Shared Sub CheckParameterNames(ByVal aspParams() As SqlParameter)
		If aspParams Is Nothing Then Return
		For Each p As SqlParameter In aspParams
			' Trim strips @ from both ends, giving the same text the callers put into the WHERE
			' clause as the column name.
			If p.ParameterName.StartsWith("@") Then ColumnName(p.ParameterName.Trim("@"c))
		Next
	End Sub

	''' <summary>
	''' Rebuilds a caller's sort text from validated pieces: "fldproductioneventdate desc,
	''' [fldOperatorCode]" becomes "[fldProductionEventDate] DESC, [fldOperatorCode]". Each
	''' comma-separated term needs one column and at most one direction word, and anything else
	''' throws with the whole original text in the message.
	''' </summary>
	Private Shared Function OrderByClause(ByVal strOrderBy As String) As String
		Dim astrTerms As New List(Of String)
		For Each strTerm As String In strOrderBy.Split(","c)
			' Splitting on spaces, tabs and line breaks with empty entries removed lets a term
			' carry any amount of whitespace. An empty term, as produced by "" or a trailing
			' comma, yields no parts and is rejected on the next line.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then _
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			Dim strColumn As String = astrParts(0)
			' Brackets the caller wrote are removed so that ColumnName sees the bare name; "[]"
			' becomes an empty name and is rejected there.
			If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then _
				strColumn = strColumn.Substring(1, strColumn.Length - 2)
			' The SQL gets the spelling from mastrColumns rather than the caller's text, wrapped
			' in brackets again.
			Dim strItem As String = "[" & ColumnName(strColumn) & "]"
			If astrParts.Length = 2 Then
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
				 String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					' The direction is written in upper case, so "desc" becomes DESC.
					strItem &= " " & astrParts(1).ToUpperInvariant()
				Else
					Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
				End If
			End If
			astrTerms.Add(strItem)
		Next
		' Terms keep the caller's order, which sets sort precedence: the first term is the primary
		' sort key.
		Return Join(astrTerms.ToArray, ", ")
	End Function

End Class
