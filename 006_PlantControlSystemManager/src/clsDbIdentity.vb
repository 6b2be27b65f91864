' Reads and writes rows of the [Identity] table, which pairs a fldIdentityTable string key with a
' bigint fldIdentityNumber, using parameterised SqlClient commands. Insert, InsertManualKeys and
' Update each come in three forms: one opens and closes its own connection from
' Connection.PcsConnectionString, one runs on a caller-supplied connection, and one also enlists
' in a caller-supplied transaction so several writes commit or roll back together. Values come
' either as plain arguments or from a clsDrIdentity row read through the FieldName constants,
' while the ParamArray overloads turn SqlParameter names into column names. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException naming the
' method and table.
Option Strict On

Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbIdentity

#Region " Class Member Declarations "
	''' <summary>
	''' Column names double as the keys used to read values out of a clsDrIdentity row, so they must
	''' match both the table schema and the row's column names; each is paired with the SqlDbType
	''' used for its parameter.
	''' </summary>
	Public Const FieldNamefldIdentityTable As String = "fldIdentityTable"
	Public Const FieldTypefldIdentityTable As SqlDbType = SqlDbType.VarChar
	''' <summary>
	''' fldIdentityNumber maps to BigInt, which is why the plain-argument overloads take it as a
	''' Long.
	''' </summary>
	Public Const FieldNamefldIdentityNumber As String = "fldIdentityNumber"
	Public Const FieldTypefldIdentityNumber As SqlDbType = SqlDbType.BigInt

#End Region

	' Insert methods

#Region " Insert Method "
	''' <summary>
	''' Self-contained insert: it opens a fresh connection, so the row is written and committed on
	''' its own, independent of any transaction the caller may hold elsewhere.
	''' </summary>
	Friend Shared Sub Insert( _
		ByVal strfldIdentityTable As String, _
		ByVal lngfldIdentityNumber As Long)
		Try
			Dim strSQL As String = "INSERT INTO [Identity] ([fldIdentityTable], [fldIdentityNumber]) VALUES (@fldIdentityTable, @fldIdentityNumber)"
			' Disposing the connection at End Using closes it even when ExecuteNonQuery throws, so
			' the explicit Close below only matters on the success path.
			Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmInsert As New SqlCommand(strSQL, cnInsert)
					' 30 seconds, the same as the SqlCommand default; every command in this class
					' uses this value.
					cmInsert.CommandTimeout = 30
					cmInsert.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
					cmInsert.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = lngfldIdentityNumber
					cmInsert.ExecuteNonQuery()
				End Using
				cnInsert.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Listed before the general catch so a thread abort propagates as itself instead of
			' being wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' Server errors such as constraint violations surface here; the original exception
			' stays available as InnerException.
			Throw New System.ApplicationException("clsDbIdentity.Insert: Error inserting record to table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same statement as Insert, but both values are read from the row by column name, so a DBNull
	''' in the row is sent as a database NULL rather than failing a Long conversion.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrIdentity)
		Try
			Dim strSQL As String = "INSERT INTO [Identity] ([fldIdentityTable], [fldIdentityNumber]) VALUES (@fldIdentityTable, @fldIdentityNumber)"
			Using cnInsert As New SqlConnection(Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmInsert As New SqlCommand(strSQL, cnInsert)
					cmInsert.CommandTimeout = 30
					cmInsert.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = drRow(FieldNamefldIdentityTable)
					cmInsert.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldIdentityNumber)
					cmInsert.ExecuteNonQuery()
				End Using
				cnInsert.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Insert: Error inserting record to table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' The caller owns scConnection: it must already be open, since ExecuteNonQuery throws on a
	''' closed connection, and this method neither opens nor closes it.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
		ByVal strfldIdentityTable As String, _
		ByVal lngfldIdentityNumber As Long)
		Try
			Dim strSQL As String = "INSERT INTO [Identity] ([fldIdentityTable], [fldIdentityNumber]) VALUES (@fldIdentityTable, @fldIdentityNumber)"

			' No transaction is attached, so if the caller has a local transaction pending on this
			' connection, SqlCommand refuses to execute; use the transaction overload in that
			' case.
			Using cmInsert As New SqlCommand(strSQL, scConnection)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
				cmInsert.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = lngfldIdentityNumber
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Insert: Error inserting record to table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based variant of the caller-connection insert; the connection must be open and is left
	''' open afterwards.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrIdentity)
		Try
			Dim strSQL As String = "INSERT INTO [Identity] ([fldIdentityTable], [fldIdentityNumber]) VALUES (@fldIdentityTable, @fldIdentityNumber)"

			Using cmInsert As New SqlCommand(strSQL, scConnection)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = drRow(FieldNamefldIdentityTable)
				cmInsert.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldIdentityNumber)
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Insert: Error inserting record to table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' The command is enlisted in stTransaction, so the insert becomes permanent only when the
	''' caller commits; stTransaction must belong to scConnection.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal strfldIdentityTable As String, _
		ByVal lngfldIdentityNumber As Long)
		Try
			Dim strSQL As String = "INSERT INTO [Identity] ([fldIdentityTable], [fldIdentityNumber]) VALUES (@fldIdentityTable, @fldIdentityNumber)"

			Using cmInsert As New SqlCommand(strSQL, scConnection, stTransaction)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
				cmInsert.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = lngfldIdentityNumber
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Insert: Error inserting record to table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based insert inside the caller's transaction; rolling back that transaction undoes this
	''' row too.
	''' </summary>
	Friend Shared Sub InsertManualKeys( ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrIdentity)
		Try
			Dim strSQL As String = "INSERT INTO [Identity] ([fldIdentityTable], [fldIdentityNumber]) VALUES (@fldIdentityTable, @fldIdentityNumber)"

			Using cmInsert As New SqlCommand(strSQL, scConnection, stTransaction)
				cmInsert.CommandTimeout = 30
				cmInsert.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = drRow(FieldNamefldIdentityTable)
				cmInsert.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldIdentityNumber)
				cmInsert.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Insert: Error inserting record to table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

	' Update methods

#Region " Update Method "
	''' <summary>
	''' Sets the number for one key; if no row has that fldIdentityTable, the UPDATE affects zero
	''' rows and the method returns without error, because the affected-row count is discarded.
	''' </summary>
	Friend Shared Sub Update(ByVal strfldIdentityTable As String, ByVal lngfldIdentityNumber As Long)
		Try
			Dim strSQL As String = "UPDATE [Identity] SET [fldIdentityNumber] = @fldIdentityNumber WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cnUpdate As New SqlConnection(Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmUpdate As New SqlCommand(strSQL, cnUpdate)
					cmUpdate.CommandTimeout = 30
					cmUpdate.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
					cmUpdate.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = lngfldIdentityNumber
					cmUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Uses the row's fldIdentityTable as the WHERE key and its fldIdentityNumber as the new value,
	''' so the key itself is never changed by this method.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDrIdentity)
		Try
			Dim strSQL As String = "UPDATE [Identity] SET [fldIdentityNumber] = @fldIdentityNumber WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cnUpdate As New SqlConnection(Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmUpdate As New SqlCommand(strSQL, cnUpdate)
					cmUpdate.CommandTimeout = 30
					cmUpdate.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = drRow(FieldNamefldIdentityTable)
					cmUpdate.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldIdentityNumber)
					cmUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds the SET clause from the parameter names: for each SqlParameter, the name without its
	''' leading '@' is used as the column, so the caller chooses which columns to change.
	''' </summary>
	Friend Shared Sub Update(ByVal strfldIdentityTable As String, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim alUpdateColumns As New List(Of String)
		Try
			For Each spParameter As SqlParameter In aspParams
				' The name must start with '@' because it is used both as the SQL placeholder and,
				' once stripped, as the column name.
				If Not spParameter.ParameterName.StartsWith("@") Then
					' This exception is thrown inside the Try, so the general catch below re-wraps
					' it and the caller sees it prefixed with "clsDbIdentity.Update:".
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				Else
					' Example: a parameter named "@fldIdentityNumber" with value 42 yields the
					' fragment "[fldIdentityNumber] = @fldIdentityNumber"; TrimStart removes only
					' leading '@' characters.
					alUpdateColumns.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next
			' With an empty ParamArray the SET list is empty and the server rejects the statement,
			' which reaches the caller as a wrapped ApplicationException.
			strSQL = "UPDATE [Identity] SET " & String.Join(", ", alUpdateColumns.ToArray) & " WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cn As New SqlConnection(Connection.PcsConnectionString)
				cn.Open()
				Using cm As New SqlCommand(strSQL, cn)
					cm.CommandTimeout = 30
					cm.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
					' The caller's SqlParameter objects are attached to this command's collection;
					' a SqlParameter cannot belong to two collections, so pass new instances on
					' each call instead of reusing them.
					cm.Parameters.AddRange(aspParams)
					cm.ExecuteNonQuery()
				End Using
				cn.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Caller-connection form of the single-value update; scConnection must already be open and
	''' stays open.
	''' </summary>
	Friend Shared Sub Update( _
		ByVal scConnection As SqlClient.SqlConnection, _
		ByVal strfldIdentityTable As String, _
		ByVal lngfldIdentityNumber As Long)
		Try
			Dim strSQL As String = "UPDATE [Identity] SET [fldIdentityNumber] = @fldIdentityNumber WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cmUpdate As New SqlCommand(strSQL, scConnection)
				cmUpdate.CommandTimeout = 30
				cmUpdate.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
				cmUpdate.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = lngfldIdentityNumber
				cmUpdate.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update on the caller's open connection, keyed by the row's fldIdentityTable.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrIdentity)
		Try
			Dim strSQL As String = "UPDATE [Identity] SET [fldIdentityNumber] = @fldIdentityNumber WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cmUpdate As New SqlCommand(strSQL, scConnection)
				cmUpdate.CommandTimeout = 30
				cmUpdate.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = drRow(FieldNamefldIdentityTable)
				cmUpdate.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldIdentityNumber)
				cmUpdate.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Dynamic-column update on a caller-supplied open connection; the SET clause is built exactly
	''' as in the self-connecting ParamArray overload.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldIdentityTable As String, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim alUpdateColumns As New List(Of String)
		Try
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				Else
					alUpdateColumns.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next
			strSQL = "UPDATE [Identity] SET " & String.Join(", ", alUpdateColumns.ToArray) & " WHERE [fldIdentityTable] = @fldIdentityTable"
			' Runs without a transaction, so the same restriction applies as in the other
			' caller-connection overloads when a local transaction is pending.
			Using cm As New SqlCommand(strSQL, scConnection)
				cm.CommandTimeout = 30
				cm.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
				cm.Parameters.AddRange(aspParams)
				cm.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Single-value update enlisted in stTransaction; it is applied only when the caller commits.
	''' </summary>
	Friend Shared Sub Update( _
		ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal strfldIdentityTable As String, _
		ByVal lngfldIdentityNumber As Long)
		Try
			Dim strSQL As String = "UPDATE [Identity] SET [fldIdentityNumber] = @fldIdentityNumber WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cmUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
				cmUpdate.CommandTimeout = 30
				cmUpdate.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
				cmUpdate.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = lngfldIdentityNumber
				cmUpdate.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update inside the caller's transaction.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
		ByVal drRow As clsDrIdentity)
		Try
			Dim strSQL As String = "UPDATE [Identity] SET [fldIdentityNumber] = @fldIdentityNumber WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cmUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
				cmUpdate.CommandTimeout = 30
				cmUpdate.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = drRow(FieldNamefldIdentityTable)
				cmUpdate.Parameters.Add("@fldIdentityNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldIdentityNumber)
				cmUpdate.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Dynamic-column update inside the caller's transaction; the parameters are checked and joined
	''' before the command is created, so a bad name fails without touching the connection.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldIdentityTable As String, ByVal ParamArray aspParams As SqlParameter())
		Dim strSQL As String
		Dim alUpdateColumns As New List(Of String)
		Try
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				Else
					alUpdateColumns.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next
			strSQL = "UPDATE [Identity] SET " & String.Join(", ", alUpdateColumns.ToArray) & " WHERE [fldIdentityTable] = @fldIdentityTable"
			Using cm As New SqlCommand(strSQL, scConnection, stTransaction)
				cm.CommandTimeout = 30
				cm.Parameters.Add("@fldIdentityTable", SqlDbType.VarChar).Value = strfldIdentityTable
				cm.Parameters.AddRange(aspParams)
				cm.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.Update: Error updating record in table ""Identity"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

	' Get one row

#Region " GetDataRow methods "
	' Get first row method
	Friend Shared Function GetDataRow() As clsDrIdentity
		' Stays Nothing when the table is empty, so callers must check for Nothing before using
		' the result.
		Dim drIdentity As clsDrIdentity = Nothing
		Try
			' There is no WHERE and no ORDER BY, so the query itself does not define which row
			' counts as first.
			Dim strSQL As String = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlCommand(strSQL, cnSelect)
					cmSelect.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(cmSelect)
						Using dtIdentity As New clsDtIdentity
							' Fill loads every row into the typed table, though only the first is
							' returned.
							daAdapter.Fill(dtIdentity)
							If dtIdentity.Rows.Count > 0 Then
								' DirectCast works because clsDtIdentity creates clsDrIdentity
								' rows; any other row type would throw InvalidCastException, which
								' is then wrapped.
								drIdentity = DirectCast(dtIdentity.Rows(0), clsDrIdentity)
							End If
						End Using
					End Using
				End Using
				cnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.GetDataRow: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
		' The row is returned after the table's Using block ends; it stays reachable through this
		' reference.
		Return drIdentity
	End Function

	' Get row by key or other fields, using AND
	Friend Shared Function GetDataRow( _
					ByVal ParamArray aspParams As SqlParameter()) As clsDrIdentity
		' Filters by equality on every supplied parameter, joined with AND; an empty ParamArray
		' leaves out the WHERE clause and behaves like the parameterless overload.
		Dim drIdentity As clsDrIdentity = Nothing
		Try
			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				Else
					' Trim strips '@' from both ends of the name; for example "@fldIdentityTable"
					' becomes the condition "[fldIdentityTable] = @fldIdentityTable".
					alWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next
			' Example: two parameters, "@fldIdentityTable" and "@fldIdentityNumber", give " WHERE
			' [fldIdentityTable] = @fldIdentityTable AND [fldIdentityNumber] =
			' @fldIdentityNumber".
			If alWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(alWhere.ToArray, " AND ")
			Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlCommand(strSQL, cnSelect)
					cmSelect.CommandTimeout = 30
					' As with the dynamic updates, the passed SqlParameter objects join this
					' command's collection, so each call needs fresh instances.
					cmSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmSelect)
						Using dtIdentity As New clsDtIdentity
							daAdapter.Fill(dtIdentity)
							' When several rows match, only the first one filled is returned; the
							' rest are dropped.
							If dtIdentity.Rows.Count > 0 Then
								drIdentity = DirectCast(dtIdentity.Rows(0), clsDrIdentity)
							End If
						End Using
					End Using
				End Using
				cnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbIdentity.GetDataRow: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
		Return drIdentity
	End Function

	' Get row by key or other fields, using LIKE
	Friend Shared Function GetDataRowLike( _
					ByVal ParamArray aspParams As SqlParameter()) As clsDrIdentity
		' Like GetDataRow with parameters, but string-valued conditions use LIKE, so the caller
		' can put SQL wildcards in the value.
		Dim drIdentity As clsDrIdentity = Nothing
		Try
			Dim strSQL As String
			Dim spParameter As SqlParameter
			Dim alWhere As New List(Of String)
			strSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
			For Each spParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				Else
					' The choice depends on the runtime type of Value: a String gets LIKE,
					' anything else (Long, DBNull, Nothing) gets plain equality.
					If TypeOf spParameter.Value Is String Then
						' Example: "@fldIdentityTable" with value "Order%" gives
						' "[fldIdentityTable] LIKE @fldIdentityTable", matching every key that
						' starts with "Order"; a value without % or _ behaves like equality.
						alWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
					Else
						alWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
					End If
				End If
			Next
			' Conditions are joined with AND, so every supplied parameter must match for a row to
			' qualify.
			If alWhere.Count > 0 Then strSQL &= " WHERE " & Strings.Join(alWhere.ToArray, " AND ")
			Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
				cnSelect.Open()
				Using cmSelect As New SqlCommand(strSQL, cnSelect)
					cmSelect.CommandTimeout = 30
					cmSelect.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmSelect)
						Using dtIdentity As New clsDtIdentity
							daAdapter.Fill(dtIdentity)
							' With wildcards, several rows can match; only the first row filled is
							' returned.
							If dtIdentity.Rows.Count > 0 Then
								drIdentity = DirectCast(dtIdentity.Rows(0), clsDrIdentity)
							End If
						End Using
					End Using
				End Using
				cnSelect.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message prefix is GetDataRow rather than GetDataRowLike, so it alone does not
			' tell the two lookups apart.
			Throw New System.ApplicationException("clsDbIdentity.GetDataRow: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try
		' Nothing means no row matched the combined conditions.
		Return drIdentity
	End Function
#End Region

End Class
