' Reads, deletes and filters rows of the PosPriceBreakQuantity table, and declares the typed
' DataTable and the parameter helpers these methods share. The Fill variants and the
' parameter-list Delete overloads turn each SqlParameter's name into a column name, so
' "@PriceBreakID" becomes a test on [PriceBreakID]. The Param functions further down build
' parameters named that way. The Lookup functions take the same parameters but filter a
' clsDtPosPriceBreakQuantity already in memory with a DataTable.Select expression, without going
' to the database. Every method rethrows ThreadAbortException unchanged and wraps any other
' failure in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

#Region "Select Functions"

	''' <summary>
	''' Appends matching rows to the "PosPriceBreakQuantity" table of dsDataSet and creates that
	''' table if the DataSet lacks it. Each parameter becomes an equality test joined with AND, so
	''' the parameter name after its "@" must be a real column name. The command joins
	''' stTransaction, so this read can run inside the caller's open transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			Dim aslstWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes "@" from both ends of the name. For example, ParamPriceBreakID(g)
				' and ParamActive(True) give "[PriceBreakID] = @PriceBreakID AND [Active] =
				' @Active".
				aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " & spParam.ParameterName)
			Next
			' With no parameters, no WHERE clause is added and the whole table is read.
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				' The same SqlParameter objects that named the columns now supply the values. The
				' library will not add a parameter already held by another command's collection,
				' so each call needs new parameters, such as those the Param functions return.
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmdCommand)
					' SqlDataAdapter.Fill opens a closed connection for the call and closes it
					' again, but an open connection is left open.
					sdaAdapter.Fill(dsDataSet, strTABLE)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' Thread aborts pass through unchanged so the wrapper below does not hide them.
			Throw
		Catch ex As Exception
			' The table name and the driver's message go into the text, and the original exception
			' stays available as InnerException.
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Fill: " & "Error retrieving data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' strOrderBy is inserted verbatim after ORDER BY, so it must be valid SQL, such as
	''' "[BreakQuantity] DESC". An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			Dim aslstWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " & spParam.ParameterName)
			Next
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If
			' ORDER BY has to follow any WHERE clause in SQL, so it is appended last, after the
			' filters are in place. The sort term passes through OrderByTerm and is not used
			' straight from the caller.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, strTABLE)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Fill: " & "Error retrieving data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Works like Fill, except that String values are matched with LIKE. A pattern such as "%ab%"
	''' matches any value containing "ab", and a string without wildcards acts much like equality.
	''' None of the Param functions below produce a String value, so the LIKE branch is used only
	''' with parameters built by hand.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			Dim aslstWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The branch depends on the runtime type of Value, not on SqlDbType. A non-string
				' value gets "=" even when its SqlDbType is a text type.
				If TypeOf spParam.Value Is String Then
					aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " & spParam.ParameterName)
				Else
					aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " & spParam.ParameterName)
				End If
			Next
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, strTABLE)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Fill: " & "Error retrieving data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Combines the LIKE matching of FillLike with the sorting of FillSort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity]"

			Dim aslstWhere As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " & spParam.ParameterName)
				Else
					aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " & spParam.ParameterName)
				End If
			Next
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, strTABLE)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Fill: " & "Error retrieving data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Reads at most the row or rows whose key equals guidPriceBreakQuantityID. The parameter type
	''' comes from the Guid value through AddWithValue, not from ParamPriceBreakQuantityID.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakQuantityID As Guid)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst], [Active] FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

			Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
				Using sdaAdapter As New SqlDataAdapter(scmdCommand)
					sdaAdapter.Fill(dsDataSet, strTABLE)
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Fill: " & "Error retrieving data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Delete Functions"

	''' <summary>
	''' Opens a separate connection from modGlobals.Connection.PcsConnectionString, so the delete
	''' commits on its own and ignores any transaction the caller holds. ExecuteNonQuery's row count
	''' is discarded, so an ID that matches nothing fails silently.
	''' </summary>
	Friend Shared Sub Delete(ByVal guidPriceBreakQuantityID As Guid)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "DELETE FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scmdCommand As New SqlCommand(strSql, scConnection)
					scmdCommand.CommandTimeout = 30
					scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
					scmdCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Delete: " & "Error deleting data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Builds equality tests the same way as Fill, but on its own connection.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			strSql = "DELETE FROM [PosPriceBreakQuantity]"

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				For Each spParam As SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " & spParam.ParameterName)
				Next
				' When no parameters are passed, the statement stays "DELETE FROM
				' [PosPriceBreakQuantity]" and removes every row in the table.
				If aslstWhere.Count > 0 Then
					strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
				End If
				Using scmdCommand As New SqlCommand(strSql, scConnection)
					scmdCommand.CommandTimeout = 30
					scmdCommand.Parameters.AddRange(aspParams)
					scmdCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Delete: " & "Error deleting data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Uses the caller's connection as it is and never opens or closes it, so it must already be
	''' open. If that connection has a pending transaction, ADO.NET rejects a command without one,
	''' and the overload that takes stTransaction is needed.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidPriceBreakQuantityID As Guid)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "DELETE FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

			Using scmdCommand As New SqlCommand(strSql, scConnection)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
				scmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Delete: " & "Error deleting data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Deletes by parameter list on the caller's already open connection. As in the other list
	''' forms, an empty list deletes all rows.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			strSql = "DELETE FROM [PosPriceBreakQuantity]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " & spParam.ParameterName)
			Next
			' Each parameter name with its "@" removed becomes a column test, joined with AND.
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using scmdCommand As New SqlCommand(strSql, scConnection)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				scmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Delete: " & "Error deleting data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Runs inside stTransaction, so the delete is undone if the caller rolls that transaction
	''' back.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakQuantityID As Guid)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			strSql = "DELETE FROM [PosPriceBreakQuantity] WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

			Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)
				scmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Delete: " & "Error deleting data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Deletes by parameter list inside the caller's transaction. With no parameters, every row
	''' goes, but a rollback can still restore them.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Const strTABLE As String = "PosPriceBreakQuantity"

		Try
			Dim strSql As String
			Dim aslstWhere As New List(Of String)
			strSql = "DELETE FROM [PosPriceBreakQuantity]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				aslstWhere.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " & spParam.ParameterName)
			Next
			If aslstWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aslstWhere.ToArray, " AND ")
			End If

			Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				scmdCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.Delete: " & "Error deleting data from table " & """" & strTABLE & """" & ": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region "Lookup Function"

	''' <summary>
	''' Returns the first row of dtTable that matches every parameter, or Nothing when none match.
	''' The parameters become a DataTable.Select filter instead of SQL, so their values are written
	''' into the expression as literals.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosPriceBreakQuantity, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosPriceBreakQuantity
		Dim aslstBits As New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The type tests run in order and the first match wins. A String holding digits,
				' such as "12", is still quoted as text.
				If TypeOf spParam.Value Is String Then
					' Single quotes are doubled so the value stays one literal. For example,
					' "it's" becomes Name = 'it''s'.
					aslstBits.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aslstBits.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					' Invariant culture keeps "/" and ":" as written whatever the thread culture
					' is, and the seven fraction digits keep sub-second precision in the # date
					' literal.
					aslstBits.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant formatting writes a decimal point, so 12.5 gives "BreakQuantity =
					' 12.5" even under a culture that uses a decimal comma.
					aslstBits.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					' A Guid is written as a quoted string, such as PriceBreakID = '…', and the
					' filter engine compares it with the Guid column.
					aslstBits.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' A DBNull value ends up here. A Nothing value also reaches this branch, and
					' there GetType throws, which the outer Catch wraps.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim adrRows() As clsDrPosPriceBreakQuantity
			' With no parameters, the filter is an empty string, and Select returns every row. The
			' cast assumes dtTable's rows are clsDrPosPriceBreakQuantity instances.
			adrRows = CType(dtTable.Select(String.Join(" AND ", aslstBits.ToArray)), clsDrPosPriceBreakQuantity())
			If adrRows Is Nothing OrElse adrRows.Length = 0 Then
				Return Nothing
			End If
			' Only the first match is returned, in the order Select gives, so filters that match
			' several rows quietly drop the rest.
			Return adrRows(0)
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.LookupDataRowFromTable: " & "Error filtering data in table " & """" & "PosPriceBreakQuantity" & """" & ": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Builds the same Select filter as LookupDataRowFromTable but copies every matching row into a
	''' new clsDtPosPriceBreakQuantity. If nothing matches, the result is an empty table, and
	''' dtTable itself is not changed.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosPriceBreakQuantity, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosPriceBreakQuantity
		Dim aslstBits As New List(Of String)
		Dim spParam As SqlParameter
		Dim adrRows() As clsDrPosPriceBreakQuantity
		Dim adrRow As clsDrPosPriceBreakQuantity
		Dim dtResult As clsDtPosPriceBreakQuantity
		Try
			dtResult = New clsDtPosPriceBreakQuantity
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aslstBits.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					aslstBits.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					aslstBits.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					aslstBits.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					aslstBits.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			adrRows = CType(dtTable.Select(String.Join(" AND ", aslstBits.ToArray)), clsDrPosPriceBreakQuantity())
			If Not (adrRows Is Nothing) Then
				For Each adrRow In adrRows
					' ImportRow copies the row's values and RowState into dtResult, so changes
					' made to the result do not reach the rows of dtTable.
					dtResult.ImportRow(CType(adrRow, DataRow))
				Next
			End If

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreakQuantity.LookupDataTableFromTable: " & "Error filtering data in table " & """" & "PosPriceBreakQuantity" & """" & ": " & ex.Message, ex)
		End Try

		' Only reached when the filter succeeded, because every failure leaves through the Throw
		' statements above.
		Return dtResult
	End Function

#End Region

#Region "DataTable Schema"

	Partial Friend Class clsDtPosPriceBreakQuantity
		Inherits TypedTableBase(Of clsDrPosPriceBreakQuantity)

		''' <summary>
		''' Sets the table name before InitClass runs between BeginInit and EndInit, so the table is
		''' built with its final name.
		''' </summary>
		Public Sub New()
			MyBase.New()
			TableName = "PosPriceBreakQuantity"
			BeginInit()
			InitClass()
			EndInit()
		End Sub
		''' <summary>
		''' Copies CaseSensitive, Locale and Namespace only where the source table differs from its
		''' DataSet, so table.DataSet must not be Nothing. Prefix and MinimumCapacity are always
		''' copied.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
		End Sub
		''' <summary>
		''' The base constructor restores the serialized table first, and InitVars then runs on that
		''' restored state.
		''' </summary>
		Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub

		''' <summary>
		''' These properties return the column fields as the table set them up, for code that needs
		''' the DataColumn objects themselves.
		''' </summary>
		Public ReadOnly Property PriceBreakQuantityIDColumn() As DataColumn
			Get
				Return m_dcPriceBreakQuantityID
			End Get
		End Property
		Public ReadOnly Property PriceBreakIDColumn() As DataColumn
			Get
				Return m_dcPriceBreakID
			End Get
		End Property
		Public ReadOnly Property BreakQuantityColumn() As DataColumn
			Get
				Return m_dcBreakQuantity
			End Get
		End Property
		Public ReadOnly Property PriceEachIncGstColumn() As DataColumn
			Get
				Return m_dcPriceEachIncGst
			End Get
		End Property

	End Class

#End Region

#Region "Parameter Functions"

	''' <summary>
	''' Each Param function sets SqlDbType explicitly and names the parameter after its column, so
	''' Fill, Delete and the Lookup functions can map it straight to that column.
	''' </summary>
	Friend Shared Function ParamPriceBreakQuantityID(ByVal guidPriceBreakQuantityID As Guid) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@PriceBreakQuantityID", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidPriceBreakQuantityID}
	End Function
	Friend Shared Function ParamPriceBreakID(ByVal guidPriceBreakID As Guid) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@PriceBreakID", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidPriceBreakID}
	End Function
	''' <summary>
	''' BreakQuantity and PriceEachIncGst both travel as SqlDbType.Decimal, and the Lookup functions
	''' write them through their numeric branch.
	''' </summary>
	Friend Shared Function ParamBreakQuantity(ByVal decBreakQuantity As Decimal) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@BreakQuantity", .SqlDbType = SqlDbType.Decimal, .Value = decBreakQuantity}
	End Function
	Friend Shared Function ParamPriceEachIncGst(ByVal decPriceEachIncGst As Decimal) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@PriceEachIncGst", .SqlDbType = SqlDbType.Decimal, .Value = decPriceEachIncGst}
	End Function
	''' <summary>
	''' Active is sent as a bit, and the Lookup functions write it as True or False.
	''' </summary>
	Friend Shared Function ParamActive(ByVal blnActive As Boolean) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@Active", .SqlDbType = SqlDbType.Bit, .Value = blnActive}
	End Function

#End Region

End Class
