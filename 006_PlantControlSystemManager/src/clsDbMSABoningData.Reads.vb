Imports System
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSABoningData

#Region " Table Specific User Code "

	' *** Start user code (Table_Namespace) ***

	' *** End user code ***

#End Region

#Region " Shared Methods "

	#Region " Get Data Set "

		' *** Start user code (Method_ByPrimaryKey_Namespace) ***

		' *** End user code ***
		
		Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDsMSABoningData

			' initial value for data set
			Dim dsData As clsDsMSABoningData

			' The ORDER BY text is appended as it stands after the three exact-match filters, with
			' the same rule as the other sort methods: it must be a column list, and an empty
			' string leaves the rows unsorted. Any failure other than a thread abort is rethrown as an
			' ApplicationException that carries the original as InnerException.
			Try

				' *** Start user code (Method_ByPrimaryKey_PreStart) ***

				' *** End user code ***

				' define query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType ORDER BY " & OrderByTerm(strOrderBy)

				' create a new connection
				Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
					' open the connection
					scConnection.Open()

					' create a new command
					Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

						' set select command timeout
						scCommand.CommandTimeout = 30

						' define parameters and fill parameters
						scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
						' AddWithValue takes the SQL type from the .NET value, so the muscle code
						' and hang type are sent as Unicode strings. A Nothing argument leaves the
						' parameter without a value and the command fails. "=" never matches NULL
						' columns.
						scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
						scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)

						' create a new adapter
						Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

							' fill the data set
							dsData = New clsDsMSABoningData()
							' The name passed to Fill selects the table inside the data set that
							' receives the rows. No matching rows leaves that table empty; the
							' data set itself is still returned, never Nothing.
							sdaAdapter.Fill(dsData, "MSABoningData")

						End Using

					End Using

					' close connection
					scConnection.Close()

				End Using

				' *** Start user code (Method_ByPrimaryKey_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_ByPrimaryKey_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_ByPrimaryKey_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Set
			Return dsData

		End Function

		''' <summary>
		''' Exact match on all three columns, run on a new connection built from
		''' Connection.PcsConnectionString, which is disposed before returning. No match gives a
		''' data set with an empty table.
		''' </summary>
		Friend Shared Function GetRecord(ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDsMSABoningData

			' initial value for data set
			Dim dsData As clsDsMSABoningData

			' A ThreadAbortException is rethrown as it is so that it is not wrapped. Every other
			' exception becomes an ApplicationException naming the table, with the original kept
			' as InnerException.
			Try

				' *** Start user code (Method_ByPrimaryKey_PreStart) ***

				' *** End user code ***

				' define query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

				' create a new connection
				Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
					' open the connection
					scConnection.Open()

					' create a new command
					Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

						' set select command timeout
						scCommand.CommandTimeout = 30

						' define parameters and fill parameters
						scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
						' Same typing rule as above: a Nothing code makes the command fail instead
						' of matching NULL.
						scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
						scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)

						' create a new adapter
						Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

							' fill the data set
							dsData = New clsDsMSABoningData()
							' As in the sorted version, rows land in the data set's
							' "MSABoningData" table, and no match leaves it empty.
							sdaAdapter.Fill(dsData, "MSABoningData")

						End Using

					End Using

					' close connection
					scConnection.Close()

				End Using

				' *** Start user code (Method_ByPrimaryKey_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_ByPrimaryKey_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_ByPrimaryKey_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Set
			Return dsData

		End Function

		' *** Start user code (Method_ByUnique_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData

			' initial value for data set
			Dim dsData As clsDsMSABoningData

			' Each parameter name, with its '@' removed, becomes a column name. For example,
			' "@fldMSAMuscleCode" gives "[fldMSAMuscleCode] = @fldMSAMuscleCode", so names must
			' match columns of MSABoningData exactly. The ApplicationException for a missing '@'
			' is raised inside this Try, so callers receive it wrapped in the outer
			' ApplicationException, as its InnerException.
			Try

				' *** Start user code (Method_ByUnique_PreStart) ***

				' *** End user code ***

				' list holding all the where clauses
				Dim strWhereClause As New List(Of String)

				' define base query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' iterate through all parameters
				For Each prmParam As SqlParameter In aspParams

					' make sure sql parameter is wellformed, throw exception otherwise
					If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)

					' add condition
					strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)

				Next

				' check where clauses
				If strWhereClause.Count > 0 Then
					' With no parameters there is no WHERE clause and the whole table is returned.
					' Two parameters give "WHERE [a] = @a AND [b] = @b", in the order they were
					' passed.
					strSelectCmd &= " WHERE " & Join(strWhereClause.ToArray(), " AND ")
				End If

				' create a new connection
				Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
					' open the connection
					scConnection.Open()

					' create a new command
					Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

						' set select command timeout
						scCommand.CommandTimeout = 30

						' add all the parameters
						scCommand.Parameters.AddRange(aspParams)

						' create a new adapter
						Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

							' fill the data set
							dsData = New clsDsMSABoningData()
							' The caller's SqlParameter objects were added to this command's
							' collection just above. A SqlParameter can belong to only one
							' command's collection, so each call needs new parameter objects.
							sdaAdapter.Fill(dsData, "MSABoningData")

						End Using

					End Using

					' close connection
					scConnection.Close()

				End Using

				' *** Start user code (Method_ByUnique_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_ByUnique_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_ByUnique_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Set
			Return dsData

		End Function

		' *** Start user code (Method_Like_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData

			' initial value for data set
			Dim dsData As clsDsMSABoningData

			' Builds its filter from the caller's parameters like GetRecord, but a String value is
			' matched with LIKE, so the same call can mix partial and exact conditions.
			Try

				' *** Start user code (Method_Like_PreStart) ***

				' *** End user code ***

				' list holding all the where clauses
				Dim strWhereClause As New List(Of String)

				' define base query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' iterate through all parameters
				For Each prmParam As SqlParameter In aspParams

					' make sure sql parameter is wellformed, throw exception otherwise
					If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)

					' add condition
					If TypeOf prmParam.Value Is String Then
						' A String value is matched with LIKE, so the caller supplies any
						' wildcards in the value. For example, "B%" matches every code starting
						' with B. Without wildcards the test behaves as an equality test.
						strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
					Else
						' Values that are not strings, including DBNull.Value, fall back to "=". A
						' DBNull value compared with "=" matches no row.
						strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
					End If

				Next

				' check where clauses
				If strWhereClause.Count > 0 Then
					' No parameters gives no WHERE clause and every row of the table.
					strSelectCmd &= " WHERE " & Join(strWhereClause.ToArray(), " AND ")
				End If

				' create a new connection
				Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
					' open the connection
					scConnection.Open()

					' create a new command
					Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

						' set select command timeout
						scCommand.CommandTimeout = 30

						' add all the parameters
						scCommand.Parameters.AddRange(aspParams)

						' create a new adapter
						Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

							' fill the data set
							dsData = New clsDsMSABoningData()
							' The parameter objects now belong to this command's collection and
							' cannot be passed to another call.
							sdaAdapter.Fill(dsData, "MSABoningData")

						End Using

					End Using

					' close connection
					scConnection.Close()

				End Using

				' *** Start user code (Method_Like_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_Like_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_Like_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Set
			Return dsData

		End Function

		' *** Start user code (Method_ByUniqueUsingAlternateConnectionString_Namespace) ***

		' *** End user code ***

		' *** Start user code (Method_ByUniqueUsingAlternateConnectionString_Namespace) ***

		' *** End user code ***

	#End Region

	#Region " Get Data Row "

		' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrMSABoningData

			' initial value for object
			Dim drMSABoningData As clsDrMSABoningData = Nothing

			' Reads the whole table with no filter and keeps only the first row. Which row that is
			' depends on the server, since there is no ORDER BY. Returns Nothing when the table is
			' empty.
			Try

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' define query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						Using dtMSABoningData As New clsDtMSABoningData()
							' The connection belongs to the caller and is never disposed here.
							' Fill opens it if it is closed and closes it again afterwards, so it
							' is left in the state it was passed in.
							sdaAdapter.Fill(dtMSABoningData)

							' If a row is returned, then set value for Data Row
							If dtMSABoningData.Rows.Count > 0 Then drMSABoningData = dtMSABoningData.Rows(0)

						End Using

					End Using

				End Using

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Row
			Return drMSABoningData

		End Function

		' *** Start user code (Method_ByUniqueUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrMSABoningData

			' initial value for object
			Dim drMSABoningData As clsDrMSABoningData = Nothing

			' Builds the same exact-match WHERE clause from the parameters as GetRecord, but runs
			' on the caller's connection and returns a single row or Nothing.
			Try

				' *** Start user code (Method_ByUniqueUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' list holding all the where clauses
				Dim strWhereClause As New List(Of String)

				' define base query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' iterate through all parameters
				For Each prmParam As SqlParameter In aspParams

					' make sure sql parameter is wellformed, throw exception otherwise
					If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)

					' add condition
					strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)

				Next

				' check where clauses
				If strWhereClause.Count > 0 Then
					' Zero parameters give no WHERE clause, so the call falls back to the first
					' row of the whole table.
					strSelectCmd &= " WHERE " & Join(strWhereClause.ToArray(), " AND ")
				End If

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' add all the parameters
					scCommand.Parameters.AddRange(aspParams)

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						Using dtMSABoningData As New clsDtMSABoningData()
							' Only Rows(0) is kept. If the filter matches several rows, the others
							' are dropped, and with no ORDER BY which one comes first depends on
							' the server. No rows leaves the result as Nothing.
							sdaAdapter.Fill(dtMSABoningData)

							' If a row is returned, then set value for Data Row
							If dtMSABoningData.Rows.Count > 0 Then drMSABoningData = dtMSABoningData.Rows(0)

						End Using

					End Using

				End Using

				' *** Start user code (Method_ByUniqueUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_ByUniqueUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_ByUniqueUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Row
			Return drMSABoningData

		End Function

		' *** Start user code (Method_LikeUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrMSABoningData

			' initial value for object
			Dim drMSABoningData As clsDrMSABoningData = Nothing

			' Same as GetDataRow with parameters, except that String values are matched with LIKE
			' and all other values with "=".
			Try

				' *** Start user code (Method_LikeUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' list holding all the where clauses
				Dim strWhereClause As New List(Of String)

				' define base query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' iterate through all parameters
				For Each prmParam As SqlParameter In aspParams

					' make sure sql parameter is wellformed, throw exception otherwise
					If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)

					' add condition
					If TypeOf prmParam.Value Is String Then
						' The caller puts the wildcards in the string value itself. A value
						' without "%" or "_" matches as if by equality.
						strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
					Else
						' Non-string values are compared with "=", so a mixed call can combine
						' partial and exact conditions joined by AND.
						strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
					End If

				Next

				' check where clauses
				If strWhereClause.Count > 0 Then
					strSelectCmd &= " WHERE " & Join(strWhereClause.ToArray(), " AND ")
				End If

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' add all the parameters
					scCommand.Parameters.AddRange(aspParams)

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						Using dtMSABoningData As New clsDtMSABoningData()
							' With wildcards, several rows can match; only the first is returned,
							' and its order is up to the server.
							sdaAdapter.Fill(dtMSABoningData)

							' If a row is returned, then set value for Data Row
							If dtMSABoningData.Rows.Count > 0 Then drMSABoningData = dtMSABoningData.Rows(0)

						End Using

					End Using

				End Using

				' *** Start user code (Method_LikeUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_LikeUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_LikeUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Row
			Return drMSABoningData

		End Function

		''' <summary>
		''' Primary-key lookup on the caller's connection. The connection is neither created nor
		''' disposed here, and it may be passed open or closed.
		''' </summary>
		Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDrMSABoningData

			' initial value for object
			Dim drMSABoningData As clsDrMSABoningData = Nothing

			' Errors are wrapped in an ApplicationException with the original as InnerException. A
			' thread abort passes through unchanged.
			Try

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' define query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' define parameters and fill parameters
					scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
					' A Nothing muscle code or hang type leaves its parameter without a value and
					' the command fails.
					scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
					scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						Using dtMSABoningData As New clsDtMSABoningData()
							' Fill opens the connection if needed and restores its earlier state.
							' No match returns Nothing rather than an empty row.
							sdaAdapter.Fill(dtMSABoningData)

							' If a row is returned, then set value for Data Row
							If dtMSABoningData.Rows.Count > 0 Then drMSABoningData = dtMSABoningData.Rows(0)

						End Using

					End Using

				End Using

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_ByPrimaryKeyUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Row
			Return drMSABoningData

		End Function

	#End Region

	#Region " Get Data Table "

		' *** Start user code (Method_AllUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtMSABoningData

			' initial value for object
			Dim dtMSABoningData As clsDtMSABoningData

			' Returns every row of MSABoningData in whatever order the server produces, using the
			' caller's connection.
			Try

				' *** Start user code (Method_AllUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' define query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						dtMSABoningData = New clsDtMSABoningData()
						' An empty table gives an empty clsDtMSABoningData, not Nothing.
						sdaAdapter.Fill(dtMSABoningData)

					End Using

				End Using

				' *** Start user code (Method_AllUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_AllUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_AllUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Table
			Return dtMSABoningData

		End Function

		' *** Start user code (Method_AllUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtMSABoningData

			' initial value for object
			Dim dtMSABoningData As clsDtMSABoningData

			' Same as GetDataTable without parameters, but the rows are ordered by the text in
			' strOrderBy, which goes into the SQL as it stands.
			Try

				' *** Start user code (Method_AllUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' define query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] ORDER BY " & OrderByTerm(strOrderBy)

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						dtMSABoningData = New clsDtMSABoningData()
						' Fill opens a closed connection and closes it again afterwards. An open
						' one is left open.
						sdaAdapter.Fill(dtMSABoningData)

					End Using

				End Using

				' *** Start user code (Method_AllUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_AllUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_AllUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Table
			Return dtMSABoningData

		End Function

		' *** Start user code (Method_ManyBySQLClauseUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData

			' initial value for object
			Dim dtMSABoningData As clsDtMSABoningData

			' Exact-match filter built from the parameters. The returned table holds every
			' matching row, and is empty when none match.
			Try

				' *** Start user code (Method_AllUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' list holding all the where clauses
				Dim strWhereClause As New List(Of String)

				' define base query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' iterate through all parameters
				For Each prmParam As SqlParameter In aspParams

					' make sure sql parameter is wellformed, throw exception otherwise
					If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)

					' add condition
					strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)

				Next

				' check where clauses
				If strWhereClause.Count > 0 Then
					' Without parameters the filter is dropped and the whole table is returned.
					strSelectCmd &= " WHERE " & Join(strWhereClause.ToArray(), " AND ")
				End If

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' add all the parameters
					scCommand.Parameters.AddRange(aspParams)

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						dtMSABoningData = New clsDtMSABoningData()
						' The parameters are now held by this command and must not be reused in
						' another call.
						sdaAdapter.Fill(dtMSABoningData)

					End Using

				End Using

				' *** Start user code (Method_AllUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_AllUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_AllUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Table
			Return dtMSABoningData

		End Function

		' *** Start user code (Method_ManyBySQLClauseUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData

			' initial value for object
			Dim dtMSABoningData As clsDtMSABoningData

			' Exact-match filter plus caller-supplied ordering. The WHERE clause is built first
			' because ORDER BY must come last in the statement.
			Try

				' *** Start user code (Method_AllUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' list holding all the where clauses
				Dim strWhereClause As New List(Of String)

				' define base query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' iterate through all parameters
				For Each prmParam As SqlParameter In aspParams

					' make sure sql parameter is wellformed, throw exception otherwise
					If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)

					' add condition
					strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)

				Next

				' check where clauses
				If strWhereClause.Count > 0 Then
					' The clause is added only when there is at least one parameter. Otherwise the
					' query goes straight to ORDER BY.
					strSelectCmd &= " WHERE " & Join(strWhereClause.ToArray(), " AND ")
				End If

				' strOrderBy is pasted into the SQL text as it stands, not sent as a parameter, so
				' it must already be a valid ORDER BY list such as "[fldMSAMuscleCode],
				' [fldMSAMuscleHangType] DESC". It has to come after the WHERE clause.
				strSelectCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' add all the parameters
					scCommand.Parameters.AddRange(aspParams)

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						dtMSABoningData = New clsDtMSABoningData()
						' The rows arrive already sorted by the server in the order given by
						' strOrderBy.
						sdaAdapter.Fill(dtMSABoningData)

					End Using

				End Using

				' *** Start user code (Method_AllUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_AllUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_AllUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Table
			Return dtMSABoningData

		End Function

		' *** Start user code (Method_LikeUsingAlternateConnection_Namespace) ***

		' *** End user code ***

		Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData

			' initial value for object
			Dim dtMSABoningData As clsDtMSABoningData

			' Returns all rows that match, with String values compared by LIKE and all other
			' values by "=".
			Try

				' *** Start user code (Method_LikeUsingAlternateConnection_PreStart) ***

				' *** End user code ***

				' list holding all the where clauses
				Dim strWhereClause As New List(Of String)

				' define base query
				Dim strSelectCmd As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

				' iterate through all parameters
				For Each prmParam As SqlParameter In aspParams

					' make sure sql parameter is wellformed, throw exception otherwise
					If Not prmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)

					' add condition
					If TypeOf prmParam.Value Is String Then
						' Wildcards come from the caller's value. For example, "%S" matches every
						' value ending in S.
						strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParam.ParameterName)
					Else
						' Non-string values, including DBNull.Value, use "=" and so never match
						' NULL columns.
						strWhereClause.Add("[" & prmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParam.ParameterName)
					End If

				Next

				' check where clauses
				If strWhereClause.Count > 0 Then
					' Conditions are joined with AND, so every parameter must match for a row to
					' be returned.
					strSelectCmd &= " WHERE " & Join(strWhereClause.ToArray(), " AND ")
				End If

				' create a new command
				Using scCommand As New SqlClient.SqlCommand(strSelectCmd, scConnection)

					' set select command timeout
					scCommand.CommandTimeout = 30

					' add all the parameters
					scCommand.Parameters.AddRange(aspParams)

					' create a new adapter
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' fill the data table
						dtMSABoningData = New clsDtMSABoningData()
						' No match gives an empty table. The connection's open or closed state is
						' the same on return as on entry.
						sdaAdapter.Fill(dtMSABoningData)

					End Using

				End Using

				' *** Start user code (Method_LikeUsingAlternateConnection_PostEnd) ***

				' *** End user code ***

			Catch ex As System.Threading.ThreadAbortException

				' *** Start user code (Method_LikeUsingAlternateConnection_ThreadAbort) ***

				' *** End user code ***

				' rethrow exception
				Throw

			Catch ex As System.Exception

				' *** Start user code (Method_LikeUsingAlternateConnection_Exception) ***

				' *** End user code ***

				' show error message
				Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)

			End Try

			' return Data Table
			Return dtMSABoningData

		End Function

	#End Region

#End Region

End Class
