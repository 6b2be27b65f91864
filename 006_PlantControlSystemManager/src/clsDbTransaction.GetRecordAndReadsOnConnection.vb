Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbTransaction

#Region "Get Data Methods"

	''' <summary>
	''' Retrieve a single record based on primary key value.  Table Name = 
	''' "Transaction".
	''' </summary>
	''' <param name="lngfldTransactionID">
	''' Value to be compared to column "fldTransactionID", type = int8.
	''' </param>
	''' <returns>
	''' Returns a filled instance of the <see cref="clsDsTransaction"/> DataSet.
	''' </returns>
	''' <remarks>
	''' Esta función retorna una sola linea de registro por primary key.</remarks>
	Friend Shared Function GetRecord(ByVal lngfldTransactionID As System.Int64) As clsDsTransaction
		Try
			Dim strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"
			' Each call opens and disposes its own connection. The Using closes it even when Fill
			' throws, so the Close below runs only on success.
			Using cnNew As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnNew.Open()
				Using cmdNew As New SqlCommand(strSQL, cnNew)
					' Thirty seconds is the same as the SqlCommand default. A timeout reaches the
					' generic Catch below and is rewrapped.
					cmdNew.CommandTimeout = 30
					' AddWithValue infers the type from the Int64 argument, so the key is sent as
					' bigint.
					cmdNew.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

					Using daNew As New SqlDataAdapter(cmdNew)
						'Use base class' Fill method to fill the Transaction table
						GetRecord = New clsDsTransaction
						' No matching record leaves the "Transaction" table empty; the DataSet
						' itself is still returned.
						daNew.Fill(GetRecord, "Transaction")
					End Using
				End Using
				cnNew.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			' Everything else is rewrapped here with the method name, including the name checks
			' thrown inside this Try; the original stays in InnerException. The
			' ThreadAbortException clause must stay above this one, because VB takes the first
			' matching Catch.
			Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Retrieve single records based on value of SqlParameter passed to function.
	''' Each parameter name should match a column name in the table.
	''' </summary>
	''' <param name="aspParams">
	''' Set of SqlParameters to search.  Each parameter name should match a column name to be checked.
	''' Null or empty values will be reported back in the data set.  Table Name =
	''' "Transaction".
	''' </param>
	''' <returns>
	''' Returns a filled instance of the <see cref="clsDsTransaction"/> DataSet.
	''' </returns>
	''' <remarks>
	''' Esta función espera parámetros SQL y sus valores. Tabla "Transaction" sólo es 
	''' creado con los datos que se encuentran en la base de datos. Si el registro no 
	''' existe, la tabla queda vacía.
	''' Ejemplo
	''' clsDbTransaction.GetRecord(New SqlClient.SqlParameter("@parameter1Name", parameter1Value), New SqlClient.SqlParameter("@parameter2Name", parameter2Value))
	''' </remarks>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransaction
		Try
			Dim strBaseSQL As String
			Dim strParamList As New List(Of String)
			strBaseSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The column name is derived by stripping the "@", so a name without it is
				' rejected before any SQL is built.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The column name is taken from the parameter name, so "@fldBatchID" becomes
				' "[fldBatchID] = @fldBatchID". The name must therefore be an exact column name.
				' It goes into the SQL text itself; only the value is sent as a parameter.
				strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters there is no WHERE clause and every row in the table is returned.
			If strParamList.Count > 0 Then
				' The conditions are joined with AND, so a row must meet all of them. Two
				' parameters give "WHERE [a] = @a AND [b] = @b".
				strBaseSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
			End If
			Using cnNew As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnNew.Open()

				Using cmdNew As New SqlCommand(strBaseSQL, cnNew)
					cmdNew.CommandTimeout = 30
					' AddRange attaches the caller's own parameter objects, and a SqlParameter can
					' belong to only one command's collection, so pass new ones on each call. A
					' value of DBNull.Value gives "= NULL", which matches no row under SQL
					' Server's default ANSI_NULLS setting.
					cmdNew.Parameters.AddRange(aspParams)

					Using daNew As New SqlDataAdapter(cmdNew)
						'Use base class' Fill method to fill the Transaction table
						GetRecord = New clsDsTransaction
						daNew.Fill(GetRecord, "Transaction")
					End Using

				End Using
				cnNew.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve single records based on value of SqlParameter passed to function.
	''' Each parameter name should match a column name in the table.  Uses LIKE instead
	''' of equals.
	''' </summary>
	''' <param name="aspParams">
	''' Set of SqlParameters to search with.  Each parameter name should match a column name to be checked.
	''' Null or empty values will be reported back in the data set.  Table Name =
	''' "Transaction".
	''' </param>
	''' <returns>
	''' Returns a filled instance of the <see cref="clsDsTransaction"/> DataSet.
	''' </returns>
	''' <remarks>
	''' Esta función espera parámetros SQL y sus valores. Tabla "Transaction" sólo es creado 
	''' con los datos que se encuentran en la base de datos. Si el registro no existe, la 
	''' tabla queda vacía.
	''' Ejemplo:
	''' clsDbTransaction.GetRecordLike(New SqlClient.SqlParameter("@parameter1Name", parameter1Value), New SqlClient.SqlParameter("@parameter2Name", parameter2Value))
	''' </remarks>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransaction
		Try
			Dim strBaseSQL As String
			Dim strParamList As New List(Of String)
			strBaseSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only String values are compared with LIKE. In them "%" and "_" act as wildcards
				' and "[" opens a character set, so "AB%" matches every value starting with AB.
				' Numbers, dates and DBNull.Value still use "=".
				If TypeOf spParam.Value Is String Then
					strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strParamList.Count > 0 Then
				strBaseSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
			End If

			Using cnNew As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnNew.Open()

				Using cmdNew As New SqlCommand(strBaseSQL, cnNew)
					cmdNew.CommandTimeout = 30
					' The same parameter objects supply both the column names above and the values
					' bound here, so names and values cannot drift apart.
					cmdNew.Parameters.AddRange(aspParams)

					Using daNew As New SqlDataAdapter(cmdNew)
						'Use base class' Fill method to fill the Transaction table
						GetRecordLike = New clsDsTransaction
						daNew.Fill(GetRecordLike, "Transaction")
					End Using
				End Using
				cnNew.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve the first data row of the table using the passed SqlConnection.  Table Name =
	''' "Transaction".
	''' </summary>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDrTransaction"/> object.
	''' </param>
	''' <returns>The first row of the <see cref="clsDbTransaction.clsDtTransaction"/> as 
	''' an <see cref="clsDbTransaction.clsDrTransaction"/> data row.
	''' </returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbTransaction.clsDrTransaction
		' The row methods return Nothing when nothing matches, unlike the table methods, which
		' return an empty table.
		GetDataRow = Nothing
		Try
			Dim strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			' The caller owns this connection; it is neither opened nor closed here. Fill opens a
			' closed connection and closes it again afterwards, and leaves an already open one
			' open.
			Using cmdNew As New SqlCommand(strSQL, scConnection)
				cmdNew.CommandTimeout = 30

				Using daNew As New SqlDataAdapter(cmdNew)
					' Disposing the table at the end of this block does not clear its rows, so the
					' returned row stays readable through its Table.
					Using dtNew As New clsDbTransaction.clsDtTransaction
						daNew.Fill(dtNew)
						' Without ORDER BY, the "first" row is whichever row the server sends
						' first. The whole table is read to return that one row.
						If dtNew.Rows.Count > 0 Then GetDataRow = CType(dtNew.Rows(0), clsDbTransaction.clsDrTransaction)
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve a specific data row based on the passed values.  Each parameter name should match a column name in the table.
	''' </summary>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDrTransaction"/> object.
	''' </param>
	''' <param name="aspParams">
	''' Set of SqlParameters to search.  Each parameter name should match a column name to be checked.
	''' Null or empty values will be reported back in the data set.  Table Name =
	''' "Transaction".
	''' </param>
	''' <returns>The first row of the <see cref="clsDbTransaction.clsDtTransaction"/> as 
	''' an <see cref="clsDbTransaction.clsDrTransaction"/> data row.
	''' </returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbTransaction.clsDrTransaction
		GetDataRow = Nothing
		Try
			Dim strBaseSQL As String
			Dim strParamList As New List(Of String)
			strBaseSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strParamList.Count > 0 Then
				strBaseSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
			End If

			Using cmdNew As New SqlCommand(strBaseSQL, scConnection)
				cmdNew.CommandTimeout = 30
				cmdNew.Parameters.AddRange(aspParams)

				Using daNew As New SqlDataAdapter(cmdNew)
					Using dtNew As New clsDbTransaction.clsDtTransaction
						daNew.Fill(dtNew)
						' Only the first matching row is returned; any further matches are read
						' and dropped. With no match the Nothing set above is returned.
						If dtNew.Rows.Count > 0 Then GetDataRow = CType(dtNew.Rows(0), clsDbTransaction.clsDrTransaction)
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve a specific data row based on the passed values.  Each parameter name should match a column name in the table.
	''' </summary>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDrTransaction"/> object.
	''' </param>
	''' <param name="aspParams">
	''' Set of SqlParameters to search with.  Each parameter name should match a column name to be checked.
	''' Null or empty values will be reported back in the data set.  Table Name =
	''' "Transaction".
	''' </param>
	''' <returns>The first row of the <see cref="clsDbTransaction.clsDtTransaction"/> as 
	''' an <see cref="clsDbTransaction.clsDrTransaction"/> data row.
	''' </returns>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbTransaction.clsDrTransaction
		GetDataRowLike = Nothing
		Try
			Dim strBaseSQL As String
			Dim strParamList As New List(Of String)
			strBaseSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' As in GetRecordLike, String values use LIKE with its wildcards and other types
				' use "=". The first matching row is returned.
				If TypeOf spParam.Value Is String Then
					strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strParamList.Count > 0 Then
				strBaseSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
			End If

			Using cmdNew As New SqlCommand(strBaseSQL, scConnection)
				cmdNew.CommandTimeout = 30
				cmdNew.Parameters.AddRange(aspParams)

				Using daNew As New SqlDataAdapter(cmdNew)
					Using dtNew As New clsDbTransaction.clsDtTransaction
						daNew.Fill(dtNew)
						If dtNew.Rows.Count > 0 Then GetDataRowLike = CType(dtNew.Rows(0), clsDbTransaction.clsDrTransaction)
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve a specific data row based on the passed fldTransactionID.  Table Name =
	''' "Transaction".
	''' </summary>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDrTransaction"/> object.
	''' </param>
	''' <returns>The first row of the <see cref="clsDbTransaction.clsDtTransaction"/> as 
	''' an <see cref="clsDbTransaction.clsDrTransaction"/> data row.
	''' </returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldTransactionID As System.Int64) As clsDbTransaction.clsDrTransaction
		GetDataRow = Nothing
		Try
			Dim strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"
			Using cmdNew As New SqlCommand(strSQL, scConnection)
				cmdNew.CommandTimeout = 30
				' The Int64 argument makes AddWithValue send the key as bigint.
				cmdNew.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

				Using daNew As New SqlDataAdapter(cmdNew)
					Using dtNew As New clsDbTransaction.clsDtTransaction
						daNew.Fill(dtNew)
						' No match leaves the Nothing set at the top of the method.
						If dtNew.Rows.Count > 0 Then GetDataRow = CType(dtNew.Rows(0), clsDbTransaction.clsDrTransaction)
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve all data as a disconnected set of data rows based on SQL statement.
	''' If there are no matching rows, a <see cref="clsDbTransaction.clsDtTransaction"/>
	''' with zero rows will be returned.  Table Name = "Transaction".
	''' </summary>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDtTransaction"/> object.
	''' </param>
	''' <returns>A filled instance of the <see cref="clsDbTransaction.clsDtTransaction"/> 
	''' DataTable.</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbTransaction.clsDtTransaction
		Try
			Dim strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			Using cmdNew As New SqlCommand(strSQL, scConnection)
				cmdNew.CommandTimeout = 30

				Using daNew As New SqlDataAdapter(cmdNew)
					' With no filter every row is loaded. An empty table comes back with zero
					' rows, not Nothing.
					GetDataTable = New clsDbTransaction.clsDtTransaction
					daNew.Fill(GetDataTable)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function


	''' <summary>
	''' Resorts the data and returns as a disconnected set of data rows based on SQL statement.
	''' If there are no matching rows, a <see cref="clsDbTransaction.clsDtTransaction"/>
	''' with zero rows will be returned.  Table Name = "Transaction".
	''' </summary>
	''' <param name="strOrderBy">
	''' String value containing the sort order of the returned data.
	''' </param>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDtTransaction"/> object.
	''' </param>
	''' <returns>A filled instance of the <see cref="clsDbTransaction.clsDtTransaction"/> 
	''' DataTable.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbTransaction.clsDtTransaction
		Try
			' This throw is inside the Try, so the generic Catch below rewraps it. Callers see it
			' as the inner message of a "GetDataTable" ApplicationException.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' The sort text is pasted into the SQL verbatim, so it is only appended after the
			' pattern check above. Sorting on anything beyond column names and directions needs
			' that pattern widened.
			Dim strSQL As String = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] ORDER BY " & strOrderBy
			Using cmdNew As New SqlCommand(strSQL, scConnection)
				cmdNew.CommandTimeout = 30

				Using daNew As New SqlDataAdapter(cmdNew)
					GetDataTableSort = New clsDbTransaction.clsDtTransaction
					daNew.Fill(GetDataTableSort)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve data as a disconnected set of data rows based on multiple SqlParameters.
	''' Each parameter name should match a column name in the table.
	''' </summary>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDtTransaction"/> object.
	''' </param>
	''' <param name="aspParams">
	''' Set of SqlParameters to search.  Each parameter name should match a column name to be checked.
	''' Null or empty values will be reported back in the data set.  Table Name =
	''' "Transaction".
	''' </param>
	''' <returns>
	''' A filled instance of the <see cref="clsDbTransaction.clsDtTransaction"/> 
	''' DataTable.
	''' </returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbTransaction.clsDtTransaction
		Try
			Dim strBaseSQL As String
			Dim strParamList As New List(Of String)
			strBaseSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strParamList.Count > 0 Then
				strBaseSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
			End If

			Using cmdNew As New SqlCommand(strBaseSQL, scConnection)
				cmdNew.CommandTimeout = 30
				cmdNew.Parameters.AddRange(aspParams)

				Using daNew As New SqlDataAdapter(cmdNew)
					' The result is always a new table; no match gives zero rows, not Nothing.
					GetDataTable = New clsDbTransaction.clsDtTransaction
					daNew.Fill(GetDataTable)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Resorts the data and returns as a disconnected set of data rows based on multiple SqlParameters.
	''' Each parameter name should match a column name in the table.
	''' </summary>
	''' <param name="strOrderBy">
	''' String value containing the sort order of the returned data.
	''' </param>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDtTransaction"/> object.
	''' </param>
	''' <param name="aspParams">
	''' Set of SqlParameters to search.  Each parameter name should match a column name to be checked.
	''' Null or empty values will be reported back in the data set.  Table Name =
	''' "Transaction".
	''' </param>
	''' <returns>
	''' A filled instance of the <see cref="clsDbTransaction.clsDtTransaction"/> 
	''' DataTable.
	''' </returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbTransaction.clsDtTransaction
		Try
			Dim strBaseSQL As String
			Dim strParamList As New List(Of String)
			strBaseSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strParamList.Count > 0 Then
				strBaseSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
			End If
			' The ORDER BY text is concatenated, not parameterized, so it is checked before being
			' appended. It must come after the WHERE clause in the SQL text.
			If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			strBaseSQL &= " ORDER BY " & strOrderBy
			Using cmdNew As New SqlCommand(strBaseSQL, scConnection)
				cmdNew.CommandTimeout = 30
				cmdNew.Parameters.AddRange(aspParams)

				Using daNew As New SqlDataAdapter(cmdNew)
					' The sort is applied on the server, after the filter, in the order the items
					' are listed.
					GetDataTableSort = New clsDbTransaction.clsDtTransaction
					daNew.Fill(GetDataTableSort)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve data as a disconnected set of data rows based on multiple SqlParameters.  
	''' When using string values as parameters, use wildcards (%).
	''' </summary>
	''' <param name="scConnection">
	''' Instance of <see cref="SqlConnection"/> to be used for returning 
	''' <see cref="clsDbTransaction.clsDtTransaction"/> object.
	''' </param>
	''' <param name="aspParams">
	''' Set of SqlParameters to search.  Each parameter name should match a column name to be checked.
	''' Null or empty values will be reported back in the data set.  Table Name =
	''' "Transaction".
	''' </param>
	''' <returns>
	''' A filled instance of the <see cref="clsDbTransaction.clsDtTransaction"/> 
	''' DataTable.
	''' </returns>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbTransaction.clsDtTransaction
		Try
			Dim strBaseSQL As String
			Dim strParamList As New List(Of String)
			strBaseSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values use LIKE, so callers put "%" where partial matches are wanted. A
				' string without wildcards behaves as an exact match.
				If TypeOf spParam.Value Is String Then
					strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strParamList.Count > 0 Then
				strBaseSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
			End If

			Using cmdNew As New SqlCommand(strBaseSQL, scConnection)
				cmdNew.CommandTimeout = 30
				cmdNew.Parameters.AddRange(aspParams)

				Using daNew As New SqlDataAdapter(cmdNew)
					GetDataTableLike = New clsDbTransaction.clsDtTransaction
					daNew.Fill(GetDataTableLike)
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			'Do not remove this code - this is a thread error that is not normal
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Checks that a sort expression holds only column names, optionally bracketed or
	''' qualified, each with an optional ASC or DESC, separated by commas.
	''' </summary>
	Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
		' A missing sort string is rejected rather than producing "ORDER BY " with nothing after
		' it.
		If strOrderBy Is Nothing Then Return False
		' One sort item is either a bracketed name with no "]" inside or a run of letters, digits
		' and underscores. It may be dotted onto further such parts and followed by ASC or DESC.
		' For example "[fldBatchID] DESC, fldTransactionDateTime" passes, while anything with
		' parentheses, quotes, semicolons or extra keywords fails.
		Const strColumn As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
		' The anchors make the whole string match, so an empty or blank string fails: at least one
		' item is required. IgnoreCase lets "desc" pass. A bare number also passes as \w+, and SQL
		' Server reads it as a column position.
		Return Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase)
	End Function

#End Region

End Class
