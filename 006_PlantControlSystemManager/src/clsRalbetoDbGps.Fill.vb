' Reads rows of the Gps table into a caller's DataSet, under the DataTable name "Gps", through
' overloads that differ only in how the query is filtered, sorted and connected. Every method
' builds the same six-column SELECT text. It may append a WHERE clause derived from SqlParameter
' names, and it may append an ORDER BY clause from OrderByTerm. It then passes the resulting
' SqlCommand to a SqlDataAdapter. Overloads without a connection argument open and dispose their
' own connection from Connection.RalbetoConnectionString; the others run on the caller's
' connection, and the last group also enlists the caller's transaction. Every failure except a
' thread abort is rethrown as an ApplicationException that wraps the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbGps

	''' <summary>
	''' Populates a System.Data.DataSet with the data from table Gps.
	''' </summary>
	''' <param name="dsDataSet">The System.Data.DataSet to be filled with data from table "Gps".</param>
	''' <param name="aspParams">The params each contain a parameter name and value to search for, with which to filter the Gps table. Fields not listed in the parameters are not searched.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Everything sits inside this Try, including the parameter-name check below. A misnamed
		' parameter therefore reaches the caller wrapped by the general Catch at the end, not as
		' its own exception.
		Try
			Dim strSql As String
			' Collects one condition per parameter. The conditions are later joined with AND, so a
			' row is returned only if it satisfies every supplied parameter.
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				' Rejects a name without '@' before any SQL is sent. Parameters are checked in the
				' order given, so the first bad name stops the whole method.
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' The name without its '@' is reused as the column name, so each parameter
					' must be named exactly like a Gps column. For @EmployeeID the condition
					' becomes [EmployeeID] = @EmployeeID; Trim removes '@' from both ends of the
					' name.
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' With an empty ParamArray no WHERE clause is added and the whole table is read. The
			' parameters @DeviceName and @EmployeeID give WHERE [DeviceName] = @DeviceName AND
			' [EmployeeID] = @EmployeeID.
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If

			' The connection is opened here and released at End Using even when Fill throws, so
			' this overload leaves no open connection behind.
			Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSql, sqlConn)
					' The query must finish within 15 seconds. A timeout surfaces as a
					' SqlException, which the general Catch wraps.
					sqlCmd.CommandTimeout = 15
					' Attaches the same SqlParameter objects the caller passed. Their names must
					' match the placeholders written into the WHERE clause above.
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqlCmd)
						' SqlDataAdapter.Fill adds the result rows to the DataTable named Gps,
						' creating it if dsDataSet has none. Existing rows are kept, so repeated
						' calls accumulate rows unless that DataTable has a primary key, in which
						' case rows with the same key are overwritten.
						sqlDA.Fill(dsDataSet, "Gps")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			' Rethrows a thread abort unchanged so that the next Catch does not turn it into an
			' ApplicationException.
			Throw
		Catch Exp As System.Exception
			' Wraps every other failure and keeps the original as InnerException. A name lacking
			' '@' thus arrives as "clsRalbetoDbGps.Fill: Error retrieving data from table "Gps":
			' Parameter name missing leading '@'. Parameter: EmployeeID". Every method in this
			' file uses this same prefix text.
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Populates a System.Data.DataSet with the data from table Gps.
	''' </summary>
	''' <param name="dsDataSet">The System.Data.DataSet to be filled with data from table "Gps".</param>
	''' <param name="strOrderBy">An SQL ORDER BY statement enclosed within square brackets, without the words 'ORDER BY'. ORDER BY [GpsID]</param>
	''' <param name="aspParams">The params each contain a parameter name and value to search for, with which to filter the Gps table. Fields not listed in the parameters are not searched.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Builds the filter exactly as the parameter Fill does. The only addition is the ORDER BY
		' clause appended after the WHERE clause.
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If
			' ORDER BY has to follow the WHERE clause, so it is appended last. strOrderBy is
			' inserted as raw SQL text, for example "[TimeStampUTC] DESC, [GpsID]".
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSql, sqlConn)
					sqlCmd.CommandTimeout = 15
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqlCmd)
						sqlDA.Fill(dsDataSet, "Gps")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Populates a System.Data.DataSet with the data from table Gps.
	''' </summary>
	''' <param name="dsDataSet">The System.Data.DataSet to be filled with data from table "Gps".</param>
	''' <param name="aspParams">The params each contain a parameter name and value to search for, with which to filter the Gps table. Fields not listed in the parameters are not searched.</param>
	''' <remarks>This version of the Fill command will not use the equal comparison (=) for String fields, but instead use the LIKE comparison.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Differs from Fill only in the comparison chosen for each parameter. The choice depends
		' on the runtime type of the parameter's Value, not on its SqlDbType or on the column's
		' type.
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf (TypeOf (spParam.Value) Is String) Then
					' String values use LIKE, so the caller puts any wildcards inside the value.
					' For example, @DeviceName = "Unit%" matches every device name starting with
					' Unit, while a value without % or _ behaves like an equality test.
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Every other value falls here and is compared with '=', including an Integer,
					' a Date, Nothing and DBNull.Value. Under SQL Server's default ANSI_NULLS
					' setting, a NULL value compared with '=' matches no row.
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If

			Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSql, sqlConn)
					sqlCmd.CommandTimeout = 15
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqlCmd)
						sqlDA.Fill(dsDataSet, "Gps")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Populates a System.Data.DataSet with the data from table Gps.
	''' </summary>
	''' <param name="dsDataSet">The System.Data.DataSet to be filled with data from table "Gps".</param>
	''' <param name="strOrderBy">An SQL ORDER BY statement enclosed within square brackets, without the words 'ORDER BY'. ORDER BY [GpsID]</param>
	''' <param name="aspParams">The params each contain a parameter name and value to search for, with which to filter the Gps table. Fields not listed in the parameters are not searched.</param>
	''' <remarks>This version of the Fill command will not use the equal comparison (=) for String fields, but instead use the LIKE comparison.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Combines the LIKE-or-equals filter of FillLike with the trailing ORDER BY of FillSort.
		' The condition list is built exactly as in FillLike.
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf (TypeOf (spParam.Value) Is String) Then
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If
			' Appended after the optional WHERE clause. With no parameters the statement reads ...
			' FROM [Gps] ORDER BY followed by whatever OrderByTerm returns.
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSql, sqlConn)
					sqlCmd.CommandTimeout = 15
					sqlCmd.Parameters.AddRange(aspParams)
					Using sqlDA As New SqlDataAdapter(sqlCmd)
						sqlDA.Fill(dsDataSet, "Gps")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

#Region " Primary Key Fill Overloads "

	''' <summary>
	''' Populates a System.Data.DataSet with the data from table Gps.
	''' </summary>
	''' <param name="dsDataSet">The System.Data.DataSet to be filled with data from table "Gps".</param>
	''' <param name="intGpsID">Primary key "GpsID" value to filter the table data with</param>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal intGpsID As Integer)
		' The WHERE clause is fixed to GpsID, so no parameter-name check is needed. An intGpsID
		' with no matching row adds nothing and raises no error.
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps] WHERE [GpsID] = @GpsID"
			Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSql, sqlConn)
					sqlCmd.CommandTimeout = 15
					' AddWithValue infers SqlDbType.Int from the Integer argument. The name must
					' match the @GpsID placeholder in the fixed SQL text.
					sqlCmd.Parameters.AddWithValue("@GpsID", intGpsID)
					Using sqlDA As New SqlDataAdapter(sqlCmd)
						sqlDA.Fill(dsDataSet, "Gps")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Key lookup with ORDER BY placed directly after the fixed WHERE clause. The sort has an
	''' effect only when more than one row shares the same GpsID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal intGpsID As Integer)
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps] WHERE [GpsID] = @GpsID ORDER BY " & OrderByTerm(strOrderBy)
			Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)
				sqlConn.Open()
				Using sqlCmd As New SqlCommand(strSql, sqlConn)
					sqlCmd.CommandTimeout = 15
					sqlCmd.Parameters.AddWithValue("@GpsID", intGpsID)
					Using sqlDA As New SqlDataAdapter(sqlCmd)
						sqlDA.Fill(dsDataSet, "Gps")
					End Using
				End Using
				sqlConn.Close()
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Reads the entire table on a connection the caller owns, and neither opens nor disposes it
	''' here. SqlDataAdapter.Fill opens a closed connection and closes it again afterwards; an
	''' already open connection is left open.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection)
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps]"
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Sorted whole-table read on the caller's connection. ORDER BY follows FROM directly because
	''' there is no WHERE clause.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps] ORDER BY " & OrderByTerm(strOrderBy)
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Uses the same parameter filter as the first Fill, but runs on scConnection instead of a new
	''' connection. The caller therefore keeps control of the connection's lifetime.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If
			' No Using block for a connection here, so disposing the command and adapter leaves
			' scConnection itself untouched.
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Counterpart of FillSort on the caller's connection. The WHERE clause comes from the
	''' parameters, then ORDER BY is appended, with the same '@' rule.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Counterpart of FillLike on the caller's connection. String-valued parameters use LIKE and
	''' all others use '='.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf (TypeOf (spParam.Value) Is String) Then
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Counterpart of FillLikeSort on the caller's connection. It applies the LIKE-or-equals
	''' conditions, then the ORDER BY from OrderByTerm.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf (TypeOf (spParam.Value) Is String) Then
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If
			strSql += " ORDER BY " & OrderByTerm(strOrderBy)
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' GpsID lookup on the caller's connection. The caller stays responsible for opening, closing
	''' and disposing scConnection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal intGpsID As Integer)
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps] WHERE [GpsID] = @GpsID"
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				sqlCmd.Parameters.AddWithValue("@GpsID", intGpsID)
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Sorted GpsID lookup on the caller's connection. ORDER BY is appended to the fixed WHERE
	''' clause in one string.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intGpsID As Integer)
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps] WHERE [GpsID] = @GpsID ORDER BY " & OrderByTerm(strOrderBy)
			Using sqlCmd As New SqlCommand(strSql, scConnection)
				sqlCmd.CommandTimeout = 15
				sqlCmd.Parameters.AddWithValue("@GpsID", intGpsID)
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Whole-table read inside the caller's transaction. SqlClient refuses to run a command without
	''' its Transaction set while scConnection has a pending local transaction, so the transaction
	''' is passed to the command constructor.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps]"
			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 15
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Sorted whole-table read inside the caller's transaction. stTransaction must belong to
	''' scConnection and still be active, or SqlClient throws and the Catch wraps the error.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSql As String
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
					" FROM [Gps] ORDER BY " & OrderByTerm(strOrderBy)
			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 15
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Parameter-filtered read inside the caller's transaction, with the filter built as in the
	''' first Fill. No LIKE or sorted overload in this file takes a transaction together with
	''' parameters.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String
			Dim liParamInfo As New List(Of String)
			strSql = "SELECT [GpsID], [DeviceName], [EmployeeID], [TimeStampUTC], [Latitude], [Longitude]" & _
				" FROM [Gps]"
			For Each spParam In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					liParamInfo.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (liParamInfo.Count > 0) Then
				strSql &= " WHERE " & Join(liParamInfo.ToArray, " AND ")
			End If
			' Each parameter is placed in this command's collection. Together with the
			' transaction, this lets the filtered read see rows that stTransaction has written but
			' not yet committed.
			Using sqlCmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlCmd.CommandTimeout = 15
				sqlCmd.Parameters.AddRange(aspParams)
				Using sqlDA As New SqlDataAdapter(sqlCmd)
					sqlDA.Fill(dsDataSet, "Gps")
				End Using
			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbGps.Fill: Error retrieving data from table ""Gps"": " & Exp.Message, Exp)
		End Try
	End Sub

#End Region

End Class
