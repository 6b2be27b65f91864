' Reads and updates rows of the MSABoningData table, where a row is identified by the three key
' columns fldMSABoningGroupID, fldMSAMuscleCode and fldMSAMuscleHangType. The Update overloads run
' on a connection and transaction the caller supplies, so the caller opens the connection and
' decides when to commit or roll back. The GetDataRow, GetDataRowLike and GetDataTable methods
' open and close their own connection, so they run outside any transaction the caller holds.
' Filter overloads turn each SqlParameter name into a column condition. Any failure is rethrown as
' an ApplicationException naming the method, except ThreadAbortException, which passes through
' unchanged.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbMSABoningData

#Region " Field Names "

#End Region

#Region " Update Methods "

	''' <summary>
	''' Updates a record in the "MSABoningData" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intfldMSABoningGroupID As Int32, _
	 ByVal strfldMSAMuscleCode As String, _
	 ByVal strfldMSAMuscleHangType As String, _
	 ByVal intfldMSABoningDataMuscleGRL As Nullable(Of Int32), _
	 ByVal intfldMSABoningDataMuscleRST As Nullable(Of Int32), _
	 ByVal intfldMSABoningDataMuscleSFR As Nullable(Of Int32), _
	 ByVal intfldMSABoningDataMuscleTSL As Nullable(Of Int32), _
	 ByVal intfldMSABoningDataMuscleSC As Nullable(Of Int32), _
	 ByVal intfldMSABoningDataMuscleCN As Nullable(Of Int32), _
	 ByVal intfldMSABoningDataMuscleSSB As Nullable(Of Int32), _
	 ByVal intfldMSABoningDataMuscleYAK As Nullable(Of Int32) _
	)

		' Only the eight muscle columns are written; the three key columns are used only in the
		' WHERE clause, so this method cannot change a row's key. If no row matches the key,
		' nothing is changed and no error is raised.
		Try

			' Create the SQL statement to update the record
			Const strSql As String = "UPDATE [MSABoningData] SET [fldMSABoningDataMuscleGRL] = @fldMSABoningDataMuscleGRL, [fldMSABoningDataMuscleRST] = @fldMSABoningDataMuscleRST, [fldMSABoningDataMuscleSFR] = @fldMSABoningDataMuscleSFR, [fldMSABoningDataMuscleTSL] = @fldMSABoningDataMuscleTSL, [fldMSABoningDataMuscleSC] = @fldMSABoningDataMuscleSC, [fldMSABoningDataMuscleCN] = @fldMSABoningDataMuscleCN, [fldMSABoningDataMuscleSSB] = @fldMSABoningDataMuscleSSB, [fldMSABoningDataMuscleYAK] = @fldMSABoningDataMuscleYAK WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

			' Passing stTransaction is required when scConnection has a local transaction open,
			' because SqlClient refuses to run a command on that connection without the
			' transaction.
			Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				cmCommand.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
				cmCommand.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
				cmCommand.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
				' A Nullable with no value is sent as DBNull, which sets the column to SQL NULL.
				' For example, intfldMSABoningDataMuscleSC = Nothing writes NULL to
				' fldMSABoningDataMuscleSC, and a value of 3 writes 3.
				If (intfldMSABoningDataMuscleGRL Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = intfldMSABoningDataMuscleGRL
				End If
				If (intfldMSABoningDataMuscleRST Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = intfldMSABoningDataMuscleRST
				End If
				If (intfldMSABoningDataMuscleSFR Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = intfldMSABoningDataMuscleSFR
				End If
				If (intfldMSABoningDataMuscleTSL Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = intfldMSABoningDataMuscleTSL
				End If
				If (intfldMSABoningDataMuscleSC Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = intfldMSABoningDataMuscleSC
				End If
				If (intfldMSABoningDataMuscleCN Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = intfldMSABoningDataMuscleCN
				End If
				If (intfldMSABoningDataMuscleSSB Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = intfldMSABoningDataMuscleSSB
				End If
				If (intfldMSABoningDataMuscleYAK Is Nothing) Then
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = DBNull.Value
				Else
					cmCommand.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = intfldMSABoningDataMuscleYAK
				End If

				' The count of affected rows is discarded, so callers cannot tell a matched update
				' from a key that found no row.
				cmCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so the abort is not hidden inside an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' The inner exception is kept, so the SqlException details stay available through
			' InnerException.
			Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the "MSABoningData" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsDbMSABoningData.clsDrMSABoningData _
	)

		Try

			' Create the SQL statement to update the record
			Const strSql As String = "UPDATE [MSABoningData] SET [fldMSABoningDataMuscleGRL] = @fldMSABoningDataMuscleGRL, [fldMSABoningDataMuscleRST] = @fldMSABoningDataMuscleRST, [fldMSABoningDataMuscleSFR] = @fldMSABoningDataMuscleSFR, [fldMSABoningDataMuscleTSL] = @fldMSABoningDataMuscleTSL, [fldMSABoningDataMuscleSC] = @fldMSABoningDataMuscleSC, [fldMSABoningDataMuscleCN] = @fldMSABoningDataMuscleCN, [fldMSABoningDataMuscleSSB] = @fldMSABoningDataMuscleSSB, [fldMSABoningDataMuscleYAK] = @fldMSABoningDataMuscleYAK WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

			Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				' Key and column values are read from drRow by column name and passed as they are,
				' so a DBNull held in the row becomes NULL in the table.
				cmCommand.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningGroupID)
				cmCommand.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleCode)
				cmCommand.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMuscleHangType)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleGRL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleGRL)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleRST", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleRST)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleSFR", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSFR)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleTSL", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleTSL)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleSC", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSC)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleCN", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleCN)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleSSB", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleSSB)
				cmCommand.Parameters.Add("@fldMSABoningDataMuscleYAK", SqlDbType.Int).Value = drRow(FieldNamefldMSABoningDataMuscleYAK)

				cmCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Updates a record in the "MSABoningData" table.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intfldMSABoningGroupID As Int32, _
	 ByVal strfldMSAMuscleCode As String, _
	 ByVal strfldMSAMuscleHangType As String, _
	 ByVal ParamArray aspParams As SqlParameter() _
	)

		' The SET list is built only from aspParams, so the caller must pass at least one
		' parameter to produce a valid statement.
		Dim strSql As String
		Dim lst As New List(Of String)
		Try
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				' Each parameter name is also used as the column name. For example, a parameter
				' named "@fldMSABoningDataMuscleGRL" becomes "[fldMSABoningDataMuscleGRL] =
				' @fldMSABoningDataMuscleGRL", and several entries are joined with ", ".
				lst.Add("[" & p.ParameterName.TrimStart("@") & "] = " & p.ParameterName)
			Next
			' Create the SQL statement to update the record
			strSql = "UPDATE [MSABoningData] SET " & String.Join(", ", lst.ToArray()) & " WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

			Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30

				' The three key parameters come from the explicit arguments, so aspParams only
				' needs to carry the columns to be set.
				cmCommand.Parameters.Add("@fldMSABoningGroupID", SqlDbType.Int).Value = intfldMSABoningGroupID
				cmCommand.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode
				cmCommand.Parameters.Add("@fldMSAMuscleHangType", SqlDbType.VarChar).Value = strfldMSAMuscleHangType
				' The caller's SqlParameter objects are added directly, and SqlClient lets a
				' parameter belong to only one command's collection at a time. The same objects
				' therefore cannot be reused on another command while this one still holds them.
				cmCommand.Parameters.AddRange(aspParams)

				cmCommand.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.Update: Error updating record in table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " GetDataRow Methods "

	''' <summary>
	''' Returns a single row of data from the "MSABoningData" table as a clsDrMSABoningData object.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDbMSABoningData.clsDrMSABoningData

		' The result stays Nothing when the table is empty, so callers must check for Nothing.
		GetDataRow = Nothing

		Try

			Const strSql As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

			' This method opens a new connection from Connection.PcsConnectionString instead of
			' taking one from the caller, so it works outside any transaction the caller has open.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSql, scConnection)
					cmCommand.CommandTimeout = 30

					Using daAdapter As New SqlDataAdapter(cmCommand)

						Using dtTable As New clsDbMSABoningData.clsDtMSABoningData
							daAdapter.Fill(dtTable)
							If (dtTable.Rows.Count > 0) Then
								' With no WHERE or ORDER BY, the server decides which row comes
								' first, and only that row is returned.
								GetDataRow = CType(dtTable.Rows(0), clsDbMSABoningData.clsDrMSABoningData)
							End If
						End Using

					End Using
				End Using

				' The connection is closed explicitly here; if an exception skips this line,
				' disposing the Using block closes it instead.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a single row of data from the "MSABoningData" table as a clsDrMSABoningData object.
	''' </summary>
	Friend Shared Function GetDataRow( _
	 ByVal ParamArray aspParams As SqlParameter() _
	) As clsDbMSABoningData.clsDrMSABoningData

		GetDataRow = Nothing

		Try

			Dim strSql As String
			Dim lst As New List(Of String)
			' Create the SQL statement to select the data from the database
			strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' Each parameter adds an equality condition on the column of the same name, and the
			' conditions are joined with AND. For example, @fldMSABoningGroupID = 7 and
			' @fldMSAMuscleHangType = "X" give "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID
			' AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType".
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				' Trim removes '@' from both ends of the name, while the Update overload uses
				' TrimStart, which removes it from the front only.
				lst.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
			Next
			' With no parameters there is no WHERE clause, so this overload behaves like the
			' parameterless GetDataRow.
			If (lst.Count > 0) Then
				strSql &= " WHERE " & Join(lst.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSql, scConnection)
					cmCommand.CommandTimeout = 30

					cmCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmCommand)

						Using dtTable As New clsDbMSABoningData.clsDtMSABoningData
							daAdapter.Fill(dtTable)
							If (dtTable.Rows.Count > 0) Then
								' Only the first matching row is returned; any further matches are
								' dropped.
								GetDataRow = CType(dtTable.Rows(0), clsDbMSABoningData.clsDrMSABoningData)
							End If
						End Using

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Function
	''' <summary>
	''' Returns a single row of data from the "MSABoningData" table as a clsDrMSABoningData object.
	''' </summary>
	Friend Shared Function GetDataRowLike( _
	 ByVal ParamArray aspParams As SqlParameter() _
	) As clsDbMSABoningData.clsDrMSABoningData

		GetDataRowLike = Nothing

		Try

			Dim strSql As String
			Dim lst As New List(Of String)
			' Create the SQL statement to select the data from the database
			strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				' String values are compared with LIKE, so the caller supplies any wildcards in
				' the value. For example, @fldMSAMuscleCode = "AB%" matches codes starting with
				' AB. All other value types, including integers, use '='.
				If (TypeOf p.Value Is String) Then
					lst.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
				Else
					lst.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
				End If
			Next
			If (lst.Count > 0) Then
				strSql &= " WHERE " & Join(lst.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSql, scConnection)
					cmCommand.CommandTimeout = 30
					' The parameter values from aspParams supply both the LIKE patterns and the
					' equality values named in the WHERE clause built above.
					cmCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(cmCommand)

						Using dtTable As New clsDbMSABoningData.clsDtMSABoningData
							daAdapter.Fill(dtTable)
							If (dtTable.Rows.Count > 0) Then
								GetDataRowLike = CType(dtTable.Rows(0), clsDbMSABoningData.clsDrMSABoningData)
							End If
						End Using

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a single row of data from the "MSABoningData" table as a clsDrMSABoningData object.
	''' </summary>
	Friend Shared Function GetDataRow( _
	 ByVal intfldMSABoningGroupID As Int32, _
	 ByVal strfldMSAMuscleCode As String, _
	 ByVal strfldMSAMuscleHangType As String _
	) As clsDbMSABoningData.clsDrMSABoningData

		GetDataRow = Nothing

		Try

			' Create the SQL statement to select the data from the database
			Const strSql As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmCommand As New SqlCommand(strSql, scConnection)
					cmCommand.CommandTimeout = 30
					' AddWithValue infers each SQL type from the .NET value, so the Int32 is sent
					' as int and the strings as nvarchar. The Update methods instead declare
					' varchar explicitly.
					cmCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
					cmCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
					cmCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)

					Using daAdapter As New SqlDataAdapter(cmCommand)

						Using dtTable As New clsDbMSABoningData.clsDtMSABoningData
							daAdapter.Fill(dtTable)
							If (dtTable.Rows.Count > 0) Then
								' The three key columns together identify a row, so at most one
								' row is expected; the first one found is returned.
								GetDataRow = CType(dtTable.Rows(0), clsDbMSABoningData.clsDrMSABoningData)
							End If
						End Using

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataRow: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region " GetDataTable Methods "

	''' <summary>
	''' Returns a filled datatable of objects.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDbMSABoningData.clsDtMSABoningData

		' On success this always returns a table, which is empty when the table has no rows.
		' Nothing is returned only if an exception is thrown.
		Try

			' Create the SQL statement to select the data from the database
			Const strSql As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

			' Create the database connection and open it
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' The connection is opened before Fill; Fill would also open and close a closed
				' connection by itself.
				scConnection.Open()

				' Create the database command and assign properties
				Using cmCommand As New SqlCommand(strSql, scConnection)
					cmCommand.CommandTimeout = 30

					' Prepare the dataadapter
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' Create the datatable
						GetDataTable = New clsDbMSABoningData.clsDtMSABoningData
						' fill the datatable
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns a filled datatable of objects sorted by the given strOrderBy value.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String _
	) As clsDbMSABoningData.clsDtMSABoningData

		' strOrderBy is placed into the SQL text instead of being sent as a parameter, because
		' ORDER BY cannot take parameters; IsValidOrderBy is the only check on it.
		Try

			' Only column names of the table, each optionally followed by ASC or DESC, are allowed
			If Not IsValidOrderBy(strOrderBy) Then
				' This ArgumentException is caught by the general handler below and reaches the
				' caller wrapped in an ApplicationException.
				Throw New ArgumentException("Invalid sort order: " & strOrderBy)
			End If

			' Create the SQL statement to select the data from the database
			Dim strSql As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] ORDER BY " & strOrderBy

			' Create the database connection and open it
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' The statement text is checked before this connection is opened, so an invalid
				' sort order never reaches the server.
				scConnection.Open()

				' Create the database command and assign properties
				Using cmCommand As New SqlCommand(strSql, scConnection)
					cmCommand.CommandTimeout = 30

					' Prepare the dataadapter
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' Create the datatable
						GetDataTableSort = New clsDbMSABoningData.clsDtMSABoningData
						' fill the datatable
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Checks that a sort order names only columns of the table, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
		' A sort order of Nothing is rejected before Split, which would otherwise fail on a null
		' string.
		If (strOrderBy Is Nothing) Then Return False
		Dim astrFields As String() = {FieldNamefldMSABoningGroupID, FieldNamefldMSAMuscleCode, FieldNamefldMSAMuscleHangType, FieldNamefldMSABoningDataMuscleGRL, FieldNamefldMSABoningDataMuscleRST, FieldNamefldMSABoningDataMuscleSFR, FieldNamefldMSABoningDataMuscleTSL, FieldNamefldMSABoningDataMuscleSC, FieldNamefldMSABoningDataMuscleCN, FieldNamefldMSABoningDataMuscleSSB, FieldNamefldMSABoningDataMuscleYAK}
		' Each comma-separated part must be a single column name, optionally followed by a
		' direction. For example, "fldMSAMuscleCode DESC, [fldMSABoningGroupID]" splits into two
		' parts, and both pass.
		For Each strPart As String In strOrderBy.Split(","c)
			Dim astrWords As String() = strPart.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			' An empty part is rejected, so "" and a trailing comma such as "fldMSAMuscleCode,"
			' both return False. More than two words, such as "fldMSAMuscleCode DESC X", are also
			' rejected.
			If (astrWords.Length = 0 OrElse astrWords.Length > 2) Then Return False
			' Square brackets around the name are removed, so "[fldMSABoningGroupID]" is compared
			' as fldMSABoningGroupID.
			Dim strField As String = astrWords(0).TrimStart("["c).TrimEnd("]"c)
			' Column names are compared without regard to case against the table's eleven columns.
			' Words are split only on spaces and tabs, so a newline inside a part leaves a word
			' that matches no column and is rejected.
			If Not astrFields.Any(Function(f) String.Equals(f, strField, StringComparison.OrdinalIgnoreCase)) Then Return False
			' The second word may only be ASC or DESC, in any letter case.
			If (astrWords.Length = 2) AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Return False
		Next
		' This point is reached only when every part passed all the checks above.
		Return True
	End Function

	''' <summary>
	''' Returns a filled datatable of objects.
	''' </summary>
	Friend Shared Function GetDataTable( _
	 ByVal ParamArray aspParams As SqlParameter() _
	) As clsDbMSABoningData.clsDtMSABoningData

		Try

			Dim strSql As String
			Dim lst As New List(Of String)
			' Create the SQL statement to select the data from the database
			strSql = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
			' As in GetDataRow, each parameter becomes an AND-joined equality on the column of the
			' same name, and no parameters means the whole table is returned.
			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				End If
				lst.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
			Next
			If (lst.Count > 0) Then
				strSql &= " WHERE " & Join(lst.ToArray(), " AND ")
			End If

			' Create the database connection and open it
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				' Create the database command and assign properties
				Using cmCommand As New SqlCommand(strSql, scConnection)
					' Every command in these methods uses a 30-second timeout, after which
					' SqlClient raises an exception; that exception is then wrapped as an
					' ApplicationException.
					cmCommand.CommandTimeout = 30

					' Create the parameter and assign the value
					cmCommand.Parameters.AddRange(aspParams)

					' Prepare the dataadapter
					Using daAdapter As New SqlDataAdapter(cmCommand)

						' Create the datatable
						GetDataTable = New clsDbMSABoningData.clsDtMSABoningData
						' fill the datatable
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
		End Try

	End Function

#End Region

End Class
