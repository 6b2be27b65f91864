' Reads and updates rows of the OrderDetails table for the partial class clsDbOrderDetails, where
' a row is identified by the pair fldOrderID and fldProductCode. The three Update overloads run on
' a connection and transaction that the caller supplies, so they can join a larger unit of work.
' Every read instead opens its own connection from modGlobals.Connection.PcsConnectionString,
' fills a clsDtOrderDetails table through a SqlDataAdapter, and returns either that table or its
' first row. The ParamArray overloads turn each SqlParameter name into a column assignment or
' test, so a parameter's name must be its column name with a leading @. Every method wraps
' failures other than a thread abort in an ApplicationException that names the method and keeps
' the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbOrderDetails

	''' <summary>
	''' Updates a record in the database with the passed values.
	''' </summary>
	Friend Shared Sub Update( _
	  ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, _
	  ByVal lngfldOrderID As Int64, _
	  ByVal strfldProductCode As String, _
	  ByVal decfldOrderDetailsUnitPrice As Decimal, _
	  ByVal decfldOrderDetailsQTYOrdered As Decimal, _
	  ByVal decfldOrderDetailsQTYReceived As Decimal, _
	  ByVal strfldOrderDetailsItemNote As String, _
	  ByVal decfldOrderDetailsQTYWeightOrdered As Decimal, _
	  ByVal decfldOrderDetailsQTYWeightReceived As Decimal, _
	  ByVal decfldOrderDetailsQTY As Decimal, _
	  ByVal strfldOrderDetailsItemType As String, _
	  ByVal blnfldOrderDetailsItemWeightBase As Boolean, _
	  ByVal blnfldOrderDetailsItemPicked As Boolean, _
	  ByVal intfldOrderDetailsItemTax As Integer)

		' Rows are matched on both fldOrderID and fldProductCode; only the eleven non-key columns
		' are assigned, so this statement never changes a row's key.
		Const strSQL As String = "UPDATE [OrderDetails] SET " & _
		  "[fldOrderDetailsUnitPrice] = @fldOrderDetailsUnitPrice, " & _
		  "[fldOrderDetailsQTYOrdered] = @fldOrderDetailsQTYOrdered, " & _
		  "[fldOrderDetailsQTYReceived] = @fldOrderDetailsQTYReceived, " & _
		  "[fldOrderDetailsItemNote] = @fldOrderDetailsItemNote, " & _
		  "[fldOrderDetailsQTYWeightOrdered] = @fldOrderDetailsQTYWeightOrdered, " & _
		  "[fldOrderDetailsQTYWeightReceived] = @fldOrderDetailsQTYWeightReceived, " & _
		  "[fldOrderDetailsQTY] = @fldOrderDetailsQTY, " & _
		  "[fldOrderDetailsItemType] = @fldOrderDetailsItemType, " & _
		  "[fldOrderDetailsItemWeightBase] = @fldOrderDetailsItemWeightBase, " & _
		  "[fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked, " & _
		  "[fldOrderDetailsItemTax] = @fldOrderDetailsItemTax " & _
		  "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

		' The Try covers building the command and running it, so argument, connection and SQL
		' errors all reach the same two handlers below.
		Try
			' The command is bound to the caller's connection and transaction, so the caller must
			' open the connection first and decides on commit or rollback; disposing the command
			' here closes neither of them.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' Thirty seconds; when the server takes longer, ExecuteNonQuery raises a
				' SqlException, which the general handler below wraps.
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
				cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				' The quantities and weights are sent as Money, like the price, so each is held to
				' the four decimal places that type stores.
				cmdToExecute.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = decfldOrderDetailsUnitPrice
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYOrdered
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYReceived
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = strfldOrderDetailsItemNote
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightOrdered
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightReceived
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = decfldOrderDetailsQTY
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = strfldOrderDetailsItemType
				' The two Boolean flags go to Bit columns, where True is stored as 1 and False as
				' 0.
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = blnfldOrderDetailsItemWeightBase
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = blnfldOrderDetailsItemPicked
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = intfldOrderDetailsItemTax
				' The affected-row count is not read, so a key pair that matches no row finishes
				' without any error.
				cmdToExecute.ExecuteNonQuery()
			 End Using
		Catch exError As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged. This handler comes before the general one, so
			' callers see the abort itself rather than an ApplicationException wrapping it.
			Throw
		Catch exError As Exception
			' Any other failure, including SQL errors and timeouts, becomes an
			' ApplicationException whose message starts with the method name and whose
			' InnerException holds the original error.
			Throw New System.ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the database with the values in the passed data row.
	''' </summary>
	Friend Shared Sub Update( _
	  ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, _
	  ByVal drRow As clsDrOrderDetails)

		' This is the same statement as in the value-based overload; only the source of the
		' parameter values differs.
		Const strSQL As String = "UPDATE [OrderDetails] SET " & _
		  "[fldOrderDetailsUnitPrice] = @fldOrderDetailsUnitPrice, " & _
		  "[fldOrderDetailsQTYOrdered] = @fldOrderDetailsQTYOrdered, " & _
		  "[fldOrderDetailsQTYReceived] = @fldOrderDetailsQTYReceived, " & _
		  "[fldOrderDetailsItemNote] = @fldOrderDetailsItemNote, " & _
		  "[fldOrderDetailsQTYWeightOrdered] = @fldOrderDetailsQTYWeightOrdered, " & _
		  "[fldOrderDetailsQTYWeightReceived] = @fldOrderDetailsQTYWeightReceived, " & _
		  "[fldOrderDetailsQTY] = @fldOrderDetailsQTY, " & _
		  "[fldOrderDetailsItemType] = @fldOrderDetailsItemType, " & _
		  "[fldOrderDetailsItemWeightBase] = @fldOrderDetailsItemWeightBase, " & _
		  "[fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked, " & _
		  "[fldOrderDetailsItemTax] = @fldOrderDetailsItemTax " & _
		  "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

		Try
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' Values are read from the row's current version, so the WHERE clause uses the key
				' as it now stands in the row. If the key columns were edited in the row, the
				' update looks for the new key, not the one first loaded from the database.
				cmdToExecute.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = drRow(FieldNamefldOrderID)
				cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
				' Each value arrives as Object and is passed through as it is, so a DBNull in the
				' row is sent to the server as NULL.
				cmdToExecute.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsUnitPrice)
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYOrdered)
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYReceived)
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldOrderDetailsItemNote)
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYWeightOrdered)
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYWeightReceived)
				cmdToExecute.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTY)
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = drRow(FieldNamefldOrderDetailsItemType)
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldOrderDetailsItemWeightBase)
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = drRow(FieldNamefldOrderDetailsItemPicked)
				cmdToExecute.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = drRow(FieldNamefldOrderDetailsItemTax)
				' As in the overload above, nothing reports whether a row matched; no matching key
				' is not an error.
				cmdToExecute.ExecuteNonQuery()
			 End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Updates a record in the database with the passed values.
	''' </summary>
	Friend Shared Sub Update( _
	  ByVal scConnection As SqlConnection, _
	  ByVal stTransaction As SqlTransaction, _
	  ByVal lngfldOrderID As Int64, _
	  ByVal strfldProductCode As String, _
	  ByVal ParamArray aspParams As SqlParameter())

		' The statement text is built at run time because the SET list depends on which parameters
		' the caller passes.
		Dim strSQL As String
		' One "column = parameter" assignment is collected here for each passed parameter, in the
		' order given.
		Dim strSet As List(Of String) = New List(Of String)

		Try
			For Each spParameter As SqlParameter In aspParams
				' The @ check runs before any SQL is built, so a name such as fldOrderDetailsQTY
				' without @ stops the update. The exception is raised inside Try, so the caller
				' receives it wrapped by the general handler.
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' A parameter named @fldOrderDetailsItemPicked yields [fldOrderDetailsItemPicked]
				' = @fldOrderDetailsItemPicked, so the name must match a column exactly. Only the
				' columns passed are changed, and all other columns keep their stored values.
				strSet.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
			Next

			' With two parameters the text reads UPDATE [OrderDetails] SET [fldOrderDetailsQTY] =
			' @fldOrderDetailsQTY, [fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked WHERE
			' ... With none, the SET list is empty, the server rejects the statement, and the
			' caller gets the wrapped error.
			strSQL = "UPDATE [OrderDetails] SET " & String.Join(", ", strSet.ToArray) & " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The method adds the key parameters itself, so aspParams must not contain
				' @fldOrderID or @fldProductCode; repeating either would give the command two
				' parameters with the same name.
				cmdToExecute.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
				cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				' AddRange attaches the caller's own SqlParameter objects to this command's
				' collection. ADO.NET refuses to add a parameter that another collection already
				' holds, so the same objects cannot be passed to a second call.
				cmdToExecute.Parameters.AddRange(aspParams)
				cmdToExecute.ExecuteNonQuery()
			 End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Sub

	''' <summary>
	''' Returns the first data row of the table.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrOrderDetails

		' Nothing is returned when the table has no rows.
		GetDataRow = Nothing

		Const strSQL As String = "SELECT " & _
			  "[fldOrderID], " & _
			  "[fldProductCode], " & _
			  "[fldOrderDetailsUnitPrice], " & _
			  "[fldOrderDetailsQTYOrdered], " & _
			  "[fldOrderDetailsQTYReceived], " & _
			  "[fldOrderDetailsItemNote], " & _
			  "[fldOrderDetailsQTYWeightOrdered], " & _
			  "[fldOrderDetailsQTYWeightReceived], " & _
			  "[fldOrderDetailsQTY], " & _
			  "[fldOrderDetailsItemType], " & _
			  "[fldOrderDetailsItemWeightBase], " & _
			  "[fldOrderDetailsItemPicked], " & _
			  "[fldOrderDetailsItemTax] " & _
			  "FROM [OrderDetails]"

		Try
			' Reads use a connection of their own, outside any transaction passed to Update, and
			' the Using block closes it even when Fill throws.
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dtOrderDetails As clsDtOrderDetails = New clsDtOrderDetails
							' Fill loads every row the query returns, and the query has no ORDER
							' BY, so the server decides which row comes first.
							daAdapter.Fill(dtOrderDetails)
							If dtOrderDetails.Rows.Count > 0 Then GetDataRow = CType(dtOrderDetails.Rows(0), clsDrOrderDetails)
						End Using
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataRow: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Returns a SINGLE datarow based upon the params passed in.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDrOrderDetails

		' The result stays Nothing unless Fill returns at least one row.
		GetDataRow = Nothing

		Dim strWhere As List(Of String) = New List(Of String)
		Dim strSQL As String

		' The SELECT list is fixed, and the WHERE clause is appended only after every parameter
		' name has passed its check.
		strSQL = "SELECT " & _
			"[fldOrderID], " & _
			"[fldProductCode], " & _
			"[fldOrderDetailsUnitPrice], " & _
			"[fldOrderDetailsQTYOrdered], " & _
			"[fldOrderDetailsQTYReceived], " & _
			"[fldOrderDetailsItemNote], " & _
			"[fldOrderDetailsQTYWeightOrdered], " & _
			"[fldOrderDetailsQTYWeightReceived], " & _
			"[fldOrderDetailsQTY], " & _
			"[fldOrderDetailsItemType], " & _
			"[fldOrderDetailsItemWeightBase], " & _
			"[fldOrderDetailsItemPicked], " & _
			"[fldOrderDetailsItemTax] " & _
			"FROM [OrderDetails]"

		Try
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' Trim removes the @, so the bracketed column is the parameter name without it.
				' For @fldOrderID = 5 and @fldProductCode = 'A1', the clauses are [fldOrderID] =
				' @fldOrderID and [fldProductCode] = @fldProductCode.
				strWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next

			' The clauses are joined with AND, so a row must satisfy them all. With no parameters,
			' no WHERE clause is added and the call returns the first row of the whole table, like
			' the parameterless overload.
			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' The same objects whose names built the WHERE text now supply the values, so
					' each placeholder in the clause has a matching parameter.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dtOrderDetails As clsDtOrderDetails = New clsDtOrderDetails
							daAdapter.Fill(dtOrderDetails)
							' Only the first of possibly several matching rows is returned, in
							' whatever order the server produced them; when nothing matches, the
							' result is Nothing.
							If dtOrderDetails.Rows.Count > 0 Then GetDataRow = CType(dtOrderDetails.Rows(0), clsDrOrderDetails)
						End Using
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataRow: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Returns a SINGLE datarow based upon the params passed in.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrOrderDetails

		' When no row matches the filter, the result stays Nothing.
		GetDataRowLike = Nothing

		Dim strWhere As List(Of String) = New List(Of String)
		Dim strSQL As String

		strSQL = "SELECT " & _
			"[fldOrderID], " & _
			"[fldProductCode], " & _
			"[fldOrderDetailsUnitPrice], " & _
			"[fldOrderDetailsQTYOrdered], " & _
			"[fldOrderDetailsQTYReceived], " & _
			"[fldOrderDetailsItemNote], " & _
			"[fldOrderDetailsQTYWeightOrdered], " & _
			"[fldOrderDetailsQTYWeightReceived], " & _
			"[fldOrderDetailsQTY], " & _
			"[fldOrderDetailsItemType], " & _
			"[fldOrderDetailsItemWeightBase], " & _
			"[fldOrderDetailsItemPicked], " & _
			"[fldOrderDetailsItemTax] " & _
			"FROM [OrderDetails]"

		Try
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' The choice depends on the run-time type of Value, not on SqlDbType. A String
				' value is compared with LIKE, so % and _ in it act as wildcards; for example,
				' @fldProductCode = 'A1%' matches A10 and A1B. Numbers, Booleans and a Value of
				' Nothing use =.
				If TypeOf spParameter.Value Is String Then
					strWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
				Else
					strWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
				End If
			Next

			' Mixed filters still combine with AND, for example [fldOrderID] = @fldOrderID AND
			' [fldProductCode] LIKE @fldProductCode.
			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dtOrderDetails As clsDtOrderDetails = New clsDtOrderDetails
							daAdapter.Fill(dtOrderDetails)
							' A wildcard pattern can match many rows; only the first one the
							' server returns is kept.
							If dtOrderDetails.Rows.Count > 0 Then GetDataRowLike = CType(dtOrderDetails.Rows(0), clsDrOrderDetails)
						End Using
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataRow: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Looks up the row with the given key pair and returns it, or Nothing when no row has both
	''' values.
	''' </summary>
	Friend Shared Function GetDataRow( _
	ByVal lngfldOrderID As Int64, _
	ByVal strfldProductCode As String) As clsDrOrderDetails

		GetDataRow = Nothing

		Const strSQL As String = "SELECT " & _
		  "[fldOrderID], " & _
		  "[fldProductCode], " & _
		  "[fldOrderDetailsUnitPrice], " & _
		  "[fldOrderDetailsQTYOrdered], " & _
		  "[fldOrderDetailsQTYReceived], " & _
		  "[fldOrderDetailsItemNote], " & _
		  "[fldOrderDetailsQTYWeightOrdered], " & _
		  "[fldOrderDetailsQTYWeightReceived], " & _
		  "[fldOrderDetailsQTY], " & _
		  "[fldOrderDetailsItemType], " & _
		  "[fldOrderDetailsItemWeightBase], " & _
		  "[fldOrderDetailsItemPicked], " & _
		  "[fldOrderDetailsItemTax] " & _
		  "FROM [OrderDetails] " & _
		  "WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

		Try
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' AddWithValue takes the SQL type from the .NET value, so the Int64 is sent as
					' BigInt and the String as NVarChar, whereas the Update overloads declare
					' VarChar.
					cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
					cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dtOrderDetails As clsDtOrderDetails = New clsDtOrderDetails
							daAdapter.Fill(dtOrderDetails)
							If dtOrderDetails.Rows.Count > 0 Then GetDataRow = CType(dtOrderDetails.Rows(0), clsDrOrderDetails)
						End Using
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataRow: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Returns a datatable filled with all rows of the table.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtOrderDetails

		Const strSQL As String = "SELECT " & _
		  "[fldOrderID], " & _
		  "[fldProductCode], " & _
		  "[fldOrderDetailsUnitPrice], " & _
		  "[fldOrderDetailsQTYOrdered], " & _
		  "[fldOrderDetailsQTYReceived], " & _
		  "[fldOrderDetailsItemNote], " & _
		  "[fldOrderDetailsQTYWeightOrdered], " & _
		  "[fldOrderDetailsQTYWeightReceived], " & _
		  "[fldOrderDetailsQTY], " & _
		  "[fldOrderDetailsItemType], " & _
		  "[fldOrderDetailsItemWeightBase], " & _
		  "[fldOrderDetailsItemPicked], " & _
		  "[fldOrderDetailsItemTax] " & _
		  "FROM [OrderDetails]"

		Try
			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						' The new table is the return value and is not inside a Using block, so it
						' stays usable after the method returns. An empty OrderDetails table gives
						' a table with no rows, not Nothing.
						GetDataTable = New clsDtOrderDetails
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Returns a filled datatable sorted as requested.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtOrderDetails

		' The ORDER BY text is joined into the SQL rather than passed as a parameter, so it is
		' checked before anything runs. If() replaces Nothing with an empty string for the check,
		' because Regex.IsMatch throws on a Nothing input.
		Try
			' Only column names, each with an optional ASC or DESC, pass, so "fldOrderID DESC,
			' [fldProductCode]" is accepted.
			If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

			' OrderByTerm receives strOrderBy unchanged, not the empty string that was substituted
			' for the pattern check.
			Dim strSQL As String = "SELECT " & _
			  "[fldOrderID], " & _
			  "[fldProductCode], " & _
			  "[fldOrderDetailsUnitPrice], " & _
			  "[fldOrderDetailsQTYOrdered], " & _
			  "[fldOrderDetailsQTYReceived], " & _
			  "[fldOrderDetailsItemNote], " & _
			  "[fldOrderDetailsQTYWeightOrdered], " & _
			  "[fldOrderDetailsQTYWeightReceived], " & _
			  "[fldOrderDetailsQTY], " & _
			  "[fldOrderDetailsItemType], " & _
			  "[fldOrderDetailsItemWeightBase], " & _
			  "[fldOrderDetailsItemPicked], " & _
			  "[fldOrderDetailsItemTax] " & _
			  "FROM [OrderDetails] ORDER BY " & OrderByTerm(strOrderBy)

			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						GetDataTableSort = New clsDtOrderDetails
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			' A rejected sort string is raised inside Try, so it reaches the caller wrapped: the
			' message starts with clsDbOrderDetails.GetDataTable and ends with Invalid ORDER BY
			' clause: followed by the text.
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Returns a filled datatable based upon the passed-in filter (using only EQUALS).
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDtOrderDetails

		Dim strWhere As List(Of String) = New List(Of String)
		Dim strSQL As String = "SELECT " & _
		  "[fldOrderID], " & _
		  "[fldProductCode], " & _
		  "[fldOrderDetailsUnitPrice], " & _
		  "[fldOrderDetailsQTYOrdered], " & _
		  "[fldOrderDetailsQTYReceived], " & _
		  "[fldOrderDetailsItemNote], " & _
		  "[fldOrderDetailsQTYWeightOrdered], " & _
		  "[fldOrderDetailsQTYWeightReceived], " & _
		  "[fldOrderDetailsQTY], " & _
		  "[fldOrderDetailsItemType], " & _
		  "[fldOrderDetailsItemWeightBase], " & _
		  "[fldOrderDetailsItemPicked], " & _
		  "[fldOrderDetailsItemTax] " & _
		  "FROM [OrderDetails]"

		Try
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' Every filter here is an equality test, so a string value matches exactly and %
				' or _ are not wildcards, unlike in GetDataRowLike.
				strWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next

			' With no parameters, no WHERE clause is added and the whole table is returned, the
			' same as the parameterless GetDataTable.
			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						' Unlike the GetDataRow overloads, this returns every matching row; no
						' match gives an empty table rather than Nothing.
						GetDataTable = New clsDtOrderDetails
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

	''' <summary>
	''' Returns a filled datatable based upon the passed-in filter and sorted as requested.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtOrderDetails

		Dim strWhere As List(Of String) = New List(Of String)
		Dim strSQL As String = "SELECT " & _
		  "[fldOrderID], " & _
		  "[fldProductCode], " & _
		  "[fldOrderDetailsUnitPrice], " & _
		  "[fldOrderDetailsQTYOrdered], " & _
		  "[fldOrderDetailsQTYReceived], " & _
		  "[fldOrderDetailsItemNote], " & _
		  "[fldOrderDetailsQTYWeightOrdered], " & _
		  "[fldOrderDetailsQTYWeightReceived], " & _
		  "[fldOrderDetailsQTY], " & _
		  "[fldOrderDetailsItemType], " & _
		  "[fldOrderDetailsItemWeightBase], " & _
		  "[fldOrderDetailsItemPicked], " & _
		  "[fldOrderDetailsItemTax] " & _
		  "FROM [OrderDetails]"

		Try
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				' The name rules match GetDataTable: each parameter needs a leading @, and each
				' becomes an equality test on the column of the same name.
				strWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
			Next

			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
			' This is the same pattern check as in the one-argument GetDataTableSort. It runs
			' after the filter names pass their @ check and before any connection is opened, so a
			' bad sort string costs no database round trip.
			If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			' ORDER BY is appended after the WHERE clause, as SQL requires. For one filter on
			' @fldOrderID, the text ends in WHERE [fldOrderID] = @fldOrderID ORDER BY followed by
			' the term that OrderByTerm returns.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' Only the filter parameters are attached; the sort term is plain text in the
					' statement and needs no parameter.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						GetDataTableSort = New clsDtOrderDetails
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
			cnConnection.Close()
			End Using
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbOrderDetails.GetDataTable: Error retrieving data from table ""OrderDetails"": " & exError.Message, exError)
		End Try
	End Function

End Class
