' Reads rows of the SalesPayments table into typed datasets, typed tables or single typed rows,
' and every query selects the same three columns: fldSaleID, fldPaymentID and fldPaymentAmount.
' Methods that return a dataset open and close their own connection from
' Connection.PcsConnectionString. Methods that take an SqlConnection run on the caller's
' connection and leave its lifetime to the caller. Filters come either as the two key values,
' bound as @fldSaleID and @fldPaymentID, or as SqlParameter objects whose names, minus the '@',
' become column names in an AND-joined WHERE clause. The Like variants use LIKE for string values,
' sort text must match SortListPattern before it is appended, and every failure except a thread
' abort is rethrown as an ApplicationException that wraps the original.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesPayments

	Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
		Dim dsDtl As clsDsSalesPayments

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)

			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Each parameter name doubles as a column name, so it must be "@" followed by the
			' exact column. Trim strips the '@' and turns "@fldSaleID" into "[fldSaleID]". A name
			' such as "fldSaleID" with no '@' is rejected before any SQL runs.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A String value is compared with LIKE, so the caller supplies any wildcards in
				' the value itself, for example "%". Any other value type, such as Int64, is
				' compared with "=".
				If TypeOf spParam.Value Is String Then
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters, no WHERE is added and every row of the table is returned, still
			' sorted.
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			' The sort text is appended to the SQL as is. It may contain only column names,
			' each with an optional ASC or DESC. "[fldSaleID] DESC, fldPaymentID" passes,
			' while an empty string or anything containing ')' or ';' is rejected.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = strSQL & " ORDER BY " & strOrderBy

			' The connection is opened here and released by Using, even when Fill throws.
			Using cnDB As New SqlConnection(Connection.PcsConnectionString)
				cnDB.Open()
				Using sqlCmd = New SqlCommand(strSQL, cnDB)
					sqlCmd.CommandTimeout = 30
					' The caller's SqlParameter objects join this command's collection as they
					' are. A parameter that already belongs to another SqlParameterCollection
					' cannot be added, so callers should build new parameters for each call.
					sqlCmd.Parameters.AddRange(aspParams)
					Using sdaDA = New SqlDataAdapter(sqlCmd)
						dsDtl = New clsDsSalesPayments()
						' The adapter maps the result set into the dataset's table named
						' "SalesPayments", creating that table if the dataset lacks it.
						sdaDA.Fill(dsDtl, "SalesPayments")
					End Using
				End Using
				cnDB.Close()
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			' A thread abort is passed up unchanged so it is not wrapped like other errors.
			Throw
		Catch Ex As Exception
			' The ApplicationExceptions thrown above for a bad parameter name or sort text are
			' also caught here. They are rewrapped, so the caller sees the original message in
			' InnerException.
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		' This line is reached only when Fill completed, because every failure path throws.
		Return dsDtl
	End Function

	''' <summary>
	''' Returns a new dataset holding the rows that match both key values. The table is empty, not
	''' Nothing, when no row matches.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal lngfldSaleID As Int64, ByVal lngfldPaymentID As Int64) As clsDsSalesPayments
		Dim dsDtl As clsDsSalesPayments

		Dim strSQL As String

		Try
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

			Using cnDB As New SqlConnection(Connection.PcsConnectionString)
				cnDB.Open()
				Using sqlCmd = New SqlCommand(strSQL, cnDB)
					sqlCmd.CommandTimeout = 30
					' With an Int64 value, AddWithValue infers a bigint parameter. The values are
					' bound and never pasted into the SQL text.
					sqlCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
					sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
					Using sdaDA = New SqlDataAdapter(sqlCmd)
						dsDtl = New clsDsSalesPayments()
						sdaDA.Fill(dsDtl, "SalesPayments")
					End Using
				End Using
				cnDB.Close()
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dsDtl
	End Function

	''' <summary>
	''' Works like GetDataSet with both key values, but adds a caller-supplied ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldSaleID As Int64, ByVal lngfldPaymentID As Int64) As clsDsSalesPayments
		Dim dsDtl As clsDsSalesPayments

		Dim strSQL As String

		Try
			' The sort text is checked before any SQL is built or any connection is opened, so an
			' invalid sort costs no round trip.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID ORDER BY " & strOrderBy

			Using cnDB As New SqlConnection(Connection.PcsConnectionString)
				cnDB.Open()
				Using sqlCmd = New SqlCommand(strSQL, cnDB)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
					sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
					Using sdaDA = New SqlDataAdapter(sqlCmd)
						dsDtl = New clsDsSalesPayments()
						sdaDA.Fill(dsDtl, "SalesPayments")
					End Using
				End Using
				cnDB.Close()
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dsDtl
	End Function

	''' <summary>
	''' Runs the same key query as GetDataSet and returns a dataset rather than a single row. Its
	''' error text names GetRecord.
	''' </summary>
	Friend Overloads Shared Function GetRecord(ByVal lngfldSaleID As Int64, ByVal lngfldPaymentID As Int64) As clsDsSalesPayments
		Dim dsDtl As clsDsSalesPayments

		Dim strSQL As String

		Try
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

			Using cnDB As New SqlConnection(Connection.PcsConnectionString)
				cnDB.Open()
				Using sqlCmd = New SqlCommand(strSQL, cnDB)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
					sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
					Using sdaDA = New SqlDataAdapter(sqlCmd)
						dsDtl = New clsDsSalesPayments()
						sdaDA.Fill(dsDtl, "SalesPayments")
					End Using
				End Using
				cnDB.Close()
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dsDtl
	End Function

	''' <summary>
	''' Filters on any columns given as parameters, always with "=", even for string values. Compare
	''' GetRecordLike, which uses LIKE for strings.
	''' </summary>
	Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
		Dim dsDtl As clsDsSalesPayments

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)

			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' For example, "@fldPaymentID" with value 3 adds "[fldPaymentID] = @fldPaymentID".
				' Several parameters are joined with AND, so a row must match all of them.
				lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			Using cnDB As New SqlConnection(Connection.PcsConnectionString)
				cnDB.Open()
				Using sqlCmd = New SqlCommand(strSQL, cnDB)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sdaDA = New SqlDataAdapter(sqlCmd)
						dsDtl = New clsDsSalesPayments()
						sdaDA.Fill(dsDtl, "SalesPayments")
					End Using
				End Using
				cnDB.Close()
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dsDtl
	End Function

	''' <summary>
	''' Works like GetRecord with parameters, except that string values are matched with LIKE, so
	''' "%" and "_" in a value act as wildcards.
	''' </summary>
	Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments
		Dim dsDtl As clsDsSalesPayments

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)

			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			Using cnDB As New SqlConnection(Connection.PcsConnectionString)
				cnDB.Open()
				Using sqlCmd = New SqlCommand(strSQL, cnDB)
					sqlCmd.CommandTimeout = 30
					sqlCmd.Parameters.AddRange(aspParams)
					Using sdaDA = New SqlDataAdapter(sqlCmd)
						dsDtl = New clsDsSalesPayments()
						sdaDA.Fill(dsDtl, "SalesPayments")
					End Using
				End Using
				cnDB.Close()
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dsDtl
	End Function

	''' <summary>
	''' Returns the first row of the unfiltered table, or Nothing when the table is empty. There is
	''' no ORDER BY, so SQL does not fix which row comes first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrSalesPayments
		Dim drNew As clsDrSalesPayments = Nothing

		Dim strSQL As String

		Try
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' The command runs on the caller's connection and does not dispose it. If the
			' connection is closed, Fill opens it and closes it again; if it is already open, it
			' stays open.
			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					Using dtDT = New clsDtSalesPayments()
						sdaDA.Fill(dtDT)
						' An empty result leaves drNew as Nothing, so callers must test for
						' Nothing before use.
						If dtDT.Rows.Count > 0 Then
							drNew = DirectCast(dtDT.Rows(0), clsDrSalesPayments)
						End If
					End Using
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return drNew
	End Function

	''' <summary>
	''' Returns the first row matching every parameter with "=", or Nothing when none match. No
	''' ORDER BY is applied, so when several rows match, the first is not fixed.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesPayments
		Dim drNew As clsDrSalesPayments = Nothing

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name comes from the parameter name, for example "@fldSaleID" becomes
				' "[fldSaleID] = @fldSaleID".
				lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					Using dtDT = New clsDtSalesPayments()
						sdaDA.Fill(dtDT)
						If dtDT.Rows.Count > 0 Then
							drNew = DirectCast(dtDT.Rows(0), clsDrSalesPayments)
						End If
					End Using
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return drNew
	End Function

	''' <summary>
	''' Works like GetDataRow with parameters, but string values use LIKE. A pattern that matches
	''' many rows still yields only the first row returned.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesPayments
		Dim drNew As clsDrSalesPayments = Nothing

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A LIKE filter applies only when the parameter's Value is actually a String. A
				' number passed as text, such as "5", still goes through LIKE.
				If TypeOf spParam.Value Is String Then
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					Using dtDT = New clsDtSalesPayments()
						sdaDA.Fill(dtDT)
						If dtDT.Rows.Count > 0 Then
							drNew = DirectCast(dtDT.Rows(0), clsDrSalesPayments)
						End If
					End Using
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return drNew
	End Function

	''' <summary>
	''' Looks up a row by both key values on the caller's connection and returns the first match, or
	''' Nothing.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldSaleID As Int64, ByVal lngfldPaymentID As Int64) As clsDrSalesPayments
		Dim drNew As clsDrSalesPayments = Nothing

		Dim strSQL As String

		Try
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
				sqlCmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					Using dtDT = New clsDtSalesPayments()
						sdaDA.Fill(dtDT)
						If dtDT.Rows.Count > 0 Then
							drNew = DirectCast(dtDT.Rows(0), clsDrSalesPayments)
						End If
					End Using
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return drNew
	End Function

	''' <summary>
	''' Returns every row of the table in a new typed table, unfiltered and unsorted, on the
	''' caller's connection.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtSalesPayments
		Dim dtDT As clsDtSalesPayments

		Dim strSQL As String

		Try
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					dtDT = New clsDtSalesPayments()
					sdaDA.Fill(dtDT)
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dtDT
	End Function

	''' <summary>
	''' Returns every row, ordered by the checked sort text. A sort that fails the pattern throws
	''' before the command is created.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtSalesPayments
		Dim dtDT As clsDtSalesPayments

		Dim strSQL As String

		Try
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] ORDER BY " & strOrderBy

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					dtDT = New clsDtSalesPayments()
					sdaDA.Fill(dtDT)
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dtDT
	End Function

	''' <summary>
	''' Returns all rows matching every parameter with "=". An empty parameter list returns the
	''' whole table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments
		Dim dtDT As clsDtSalesPayments

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					dtDT = New clsDtSalesPayments()
					sdaDA.Fill(dtDT)
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dtDT
	End Function

	''' <summary>
	''' Combines the "=" filters with a checked sort on the caller's connection.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments
		Dim dtDT As clsDtSalesPayments

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			' The sort text is checked only after the WHERE is built, because ORDER BY must follow
			' WHERE in the final SQL. A bad parameter name therefore fails first.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			strSQL = strSQL & " ORDER BY " & strOrderBy

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					dtDT = New clsDtSalesPayments()
					sdaDA.Fill(dtDT)
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dtDT
	End Function

	''' <summary>
	''' Returns all rows matching the parameters, where string values use LIKE and other values use
	''' "=". No sort is applied.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments
		Dim dtDT As clsDtSalesPayments

		Dim strSQL As String
		Dim lParts As List(Of String)
		Dim spParam As SqlParameter

		Try
			lParts = New List(Of String)
			strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lParts.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(lParts.ToArray, " AND ")
			End If

			Using sqlCmd = New SqlCommand(strSQL, scConnection)
				sqlCmd.CommandTimeout = 30
				sqlCmd.Parameters.AddRange(aspParams)
				Using sdaDA = New SqlDataAdapter(sqlCmd)
					dtDT = New clsDtSalesPayments()
					sdaDA.Fill(dtDT)
				End Using
			End Using

		Catch ThreadEx As Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & Ex.Message, Ex)
		End Try

		Return dtDT
	End Function

End Class
