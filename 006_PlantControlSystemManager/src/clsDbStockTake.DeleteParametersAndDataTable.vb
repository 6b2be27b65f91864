' Deletes rows from the SQL Server [StockTake] table, filters rows already loaded into a
' clsDtStockTake table, and builds SqlParameter objects named after the table's columns. The
' ParamArray Delete overloads and both Lookup functions turn each parameter's '@name' back into a
' column name, so the name must match a column exactly. The parameter helpers below produce names
' in that form. Delete can run on its own connection, on a caller's open connection, or on a
' caller's connection inside a caller's transaction. All of these methods wrap failures in
' ApplicationException, except ThreadAbortException, which they rethrow unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbStockTake

#Region "Delete From Table StockTake By Args"

	''' <summary>Delete record(s) in Table [StockTake].</summary>
	Friend Shared Sub Delete(lngfldStockTakeID As Long)

		' Opens and closes its own connection for this one statement, so the delete commits on its
		' own and cannot be grouped with other work; the transaction overload is the way to group
		' deletes.
		Try
			Const strSQL As String = _
			 "DELETE FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30 'seconds
					' AddWithValue infers BigInt from the Long argument, so this matches
					' ParamfldStockTakeID's type. An ID that matches no row deletes nothing and
					' raises no error.
					scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown without wrapping so it keeps its type, and the
			' runtime raises it again at the end of any catch block anyway.
			Throw
		Catch ex As Exception
			' Any other failure, such as a SqlException from a foreign key blocking the delete or
			' a timeout, becomes an ApplicationException that keeps the original as
			' InnerException. Callers that need the SQL error number read it from there.
			Throw New System.ApplicationException(String.Format("clsDbStockTake.Delete: Error deleting data from table ""StockTake"": {0}", ex.Message), ex)
		End Try

	End Sub
	''' <summary>Delete record(s) in Table [StockTake] taking an array of SqlParameter objects </summary>
	Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)

		Try
			' Collects one "[column] = @column" term per parameter; the terms are joined with AND
			' below.
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "DELETE FROM [StockTake]"
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				scConnection.Open()

				' Each name is checked before any SQL is built. The ApplicationException thrown
				' here is caught by the outer Catch and wrapped again, so its message appears
				' inside the "Error deleting data" text.
				For Each spParam As SqlParameter In aspParams
					If Not (spParam.ParameterName.StartsWith("@")) Then
						Throw New System.ApplicationException(String.Format("Parameter name missing leading '@'. Parameter: {0}", spParam.ParameterName))
					End If
					' Trim strips '@' from both ends of the name to form the bracketed column. For
					' example, "@fldStockTakeGrade" yields "[fldStockTakeGrade] =
					' @fldStockTakeGrade".
					strWhere.Add(String.Format("[{0}] = {1}", spParam.ParameterName.Trim("@"c), spParam.ParameterName))
				Next
				' With no parameters, no WHERE clause is added and every row in [StockTake] is
				' deleted. Two parameters, for grade and EAN, give "DELETE FROM [StockTake] WHERE
				' [fldStockTakeGrade] = @fldStockTakeGrade AND [fldStockTakeEAN] =
				' @fldStockTakeEAN".
				If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30 'seconds
					' The same objects that named the columns now supply the values. A
					' SqlParameter can belong to only one command's parameter collection, so each
					' call needs newly built parameters.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(String.Format("clsDbStockTake.Delete: Error deleting data from table ""StockTake"": {0}", ex.Message), ex)
		End Try

	End Sub
	''' <summary>Delete record(s) in Table [StockTake] 
	''' using an existing SqlConnection.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, lngfldStockTakeID As Long)

		Try
			Const strSQL As String = _
			 "DELETE FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

			' The caller owns this connection: it must already be open, and it stays open
			' afterwards. If the connection has a pending local transaction, SqlCommand refuses to
			' run without it, and the transaction overload must be used instead.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30 'seconds
				scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Same wrapping as the other overloads, so one catch for ApplicationException covers
			' every Delete.
			Throw New System.ApplicationException(String.Format("clsDbStockTake.Delete: Error deleting data from table ""StockTake"": {0}", ex.Message), ex)
		End Try

	End Sub
	''' <summary>Delete record(s) in Table [StockTake] 
	''' taking an array of SqlParameter objects using an existing SqlConnection.</summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)

		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "DELETE FROM [StockTake]"
			' The WHERE clause is built the same way as in the overload that opens its own
			' connection, including deleting every row when aspParams is empty.
			For Each spParam As SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException(String.Format("Parameter name missing leading '@'. Parameter: {0}", spParam.ParameterName))
				End If
				strWhere.Add(String.Format("[{0}] = {1}", spParam.ParameterName.Trim("@"c), spParam.ParameterName))
			Next
			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30 'seconds
				' The caller's connection must be open before this call, because nothing in this
				' overload opens it.
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(String.Format("clsDbStockTake.Delete: Error deleting data from table ""StockTake"": {0}", ex.Message), ex)
		End Try

	End Sub
	''' <summary>Delete record(s) in Table [StockTake] 
	''' using an existing SqlConnection and an existing SqlTransaction.</summary>
	''' <remarks>Does not call SqlTransaction.Commit().</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, lngfldStockTakeID As Long)

		Try
			Const strSQL As String = _
			 "DELETE FROM [StockTake] WHERE [fldStockTakeID] = @fldStockTakeID"

			' stTransaction must belong to scConnection. The deleted row stays pending until the
			' caller commits, and a rollback restores it.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 'seconds
				scCommand.Parameters.AddWithValue("@fldStockTakeID", lngfldStockTakeID)
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(String.Format("clsDbStockTake.Delete: Error deleting data from table ""StockTake"": {0}", ex.Message), ex)
		End Try

	End Sub
	''' <summary>Delete record(s) in Table [StockTake] 
	''' taking an array of SqlParameter objects using an existing SqlConnection 
	''' and an existing SqlTransaction.</summary>
	''' <remarks>Does not call SqlTransaction.Commit().</remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)

		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "DELETE FROM [StockTake]"
			For Each spParam As SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException(String.Format("Parameter name missing leading '@'. Parameter: {0}", spParam.ParameterName))
				End If
				strWhere.Add(String.Format("[{0}] = {1}", spParam.ParameterName.Trim("@"c), spParam.ParameterName))
			Next
			If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

			' Combines the dynamic WHERE clause with the caller's transaction, so several filtered
			' deletes can be rolled back together.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30 'seconds
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(String.Format("clsDbStockTake.Delete: Error deleting data from table ""StockTake"": {0}", ex.Message), ex)
		End Try

	End Sub

#End Region

#Region "Lookup From Table StockTake By Args"

	''' <summary>Returns the first clsDrStockTake row in the given Table [StockTake] that matches the parameters</summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtStockTake, ParamArray aspParams() As SqlParameter) As clsDrStockTake

		' Each parameter becomes a DataTable expression term with the leading '@' removed by
		' Substring(1). The filter runs against the in-memory rows in dtTable, not the database.
		Dim strFilter As New List(Of String)

		Try
			For Each spParam As SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException(String.Format("Parameter name missing leading '@'. Parameter: {0}", spParam.ParameterName))
				End If
				' The order of these checks matters. A String such as "123" is caught first and
				' compared as quoted text, and a Date is caught before IsNumeric is tried.
				If TypeOf (spParam.Value) Is String Then
					' Single quotes are doubled for the expression parser. For example, O'Neil
					' becomes fldStockTakeGrade = 'O''Neil'.
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					' Concatenating a Boolean yields True or False, which DataTable expressions
					' accept as literals.
					strFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Date Then
					' Invariant culture with #...# delimiters keeps the month-first layout
					' whatever the machine's regional settings are, and the seven fraction digits
					' keep the full tick precision.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
						"{0} = #{1:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.ParameterName.Substring(1), spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant number formatting keeps '.' as the decimal separator. For example,
					' 2.5 gives "fldStockTakeProductWeight = 2.5" even on a comma-decimal culture.
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
						"{0} = {1}", spParam.ParameterName.Substring(1), spParam.Value))
				ElseIf TypeOf (spParam.Value) Is System.Guid Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' A parameter whose Value is Nothing reaches this branch, and GetType then
					' throws NullReferenceException. A DBNull value, as produced by the nullable
					' helpers, reports 'System.DBNull'. Either way, the error is wrapped below.
					Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' Column names are not bracketed here, so they must be plain identifiers. With no
			' parameters the filter is an empty string, and Select returns every row.
			Dim drArray() As clsDrStockTake = dtTable.Select(String.Join(" AND ", strFilter.ToArray()))
			' A lookup with no match returns Nothing rather than throwing. When several rows
			' match, only the first row in Select's result is returned.
			If drArray Is Nothing OrElse drArray.Length = 0 Then Return Nothing
			Return drArray(0)

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(String.Format("clsDbStockTake.LookupDataRowFromTable: Error filtering data in table ""StockTake"": {0}", ex.Message), ex)
		End Try

	End Function
	''' <summary>Returns a clsDtStockTake object filled with data from Table [StockTake]</summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtStockTake, ParamArray aspParams() As SqlParameter) As clsDtStockTake

		Dim strFilter As New List(Of String)
		Dim dtResults As clsDtStockTake

		Try
			' A fresh table receives the matches, so the caller gets a separate result set rather
			' than a view of dtTable.
			dtResults = New clsDtStockTake()

			For Each spParam As SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException(String.Format("Parameter name missing leading '@'. Parameter: {0}", spParam.ParameterName))
				End If
				If TypeOf (spParam.Value) Is String Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf (spParam.Value) Is Boolean Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Date Then
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
					   "{0} = #{1:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.ParameterName.Substring(1), spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
					   "{0} = {1}", spParam.ParameterName.Substring(1), spParam.Value))
				ElseIf TypeOf (spParam.Value) Is System.Guid Then
					strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' The filter is built exactly as in LookupDataRowFromTable, including returning every
			' row when no parameters are given.
			Dim drArray() As clsDrStockTake = dtTable.Select(String.Join(" AND ", strFilter.ToArray()))
			If drArray IsNot Nothing Then
				For Each drFound As clsDrStockTake In drArray
					' ImportRow copies each row's values and RowState into dtResults. Editing the
					' copies does not change the rows in dtTable.
					dtResults.ImportRow(drFound)
				Next
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException(String.Format("clsDbStockTake.LookupDataTableFromTable: Error filtering data in table ""StockTake"": {0}", ex.Message), ex)
		End Try

		' When nothing matches, the result is an empty table rather than Nothing.
		Return dtResults

	End Function

#End Region

#Region "SqlParameter Helper Methods"

	''' <summary>
	''' Each Param helper names its parameter '@' plus the column, which is the form Delete and the
	''' Lookup functions use to recover the column. A Like helper passed to those methods is
	''' compared with '=' against its %-wrapped text.
	''' </summary>
	Friend Shared Function ParamfldStockTakeID(lngfldStockTakeID As Long) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldStockTakeID}
	End Function
	Friend Shared Function ParamfldStockTakeProductDescription(strfldStockTakeProductDescription As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldStockTakeProductDescription}
	End Function
	Friend Shared Function LikeParamfldStockTakeProductDescription(strfldStockTakeProductDescription As String) As SqlParameter
		' The text is wrapped in % for a contains-match, and each literal %, _ or [ becomes
		' [%], [_] or [[]. For example, "50%" becomes "%50[%]%". Passing Nothing throws
		' NullReferenceException from Replace.
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldStockTakeProductDescription) & "%"}
	End Function
	Friend Shared Function ParamfldStockTakeProductPackage(strfldStockTakeProductPackage As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductPackage", .SqlDbType = SqlDbType.VarChar, .Value = strfldStockTakeProductPackage}
	End Function
	Friend Shared Function LikeParamfldStockTakeProductPackage(strfldStockTakeProductPackage As String) As SqlParameter
		' The same contains-match wrapping as the description helper applies here. The parameter
		' name is shared with the exact-match helper, so only one of the two can go into a single
		' command.
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductPackage", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldStockTakeProductPackage) & "%"}
	End Function
	Friend Shared Function ParamfldStockTakeProductWeight(decfldStockTakeProductWeight As Decimal) As SqlParameter
		' SQL Server's money type holds four decimal places, so this weight is sent at that
		' precision.
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductWeight", .SqlDbType = SqlDbType.Money, .Value = decfldStockTakeProductWeight}
	End Function
	Friend Shared Function ParamfldStockTakeProductQty(intfldStockTakeProductQty As Integer) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductQty", .SqlDbType = SqlDbType.Int, .Value = intfldStockTakeProductQty}
	End Function
	Friend Shared Function ParamfldStockTakeProductCode(strfldStockTakeProductCode As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldStockTakeProductCode}
	End Function
	Friend Shared Function LikeParamfldStockTakeProductCode(strfldStockTakeProductCode As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldStockTakeProductCode) & "%"}
	End Function
	Friend Shared Function ParamfldStockTakeProductBarCode(strfldStockTakeProductBarCode As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductBarCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldStockTakeProductBarCode}
	End Function
	Friend Shared Function LikeParamfldStockTakeProductBarCode(strfldStockTakeProductBarCode As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductBarCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldStockTakeProductBarCode) & "%"}
	End Function
	Friend Shared Function ParamfldStockTakeGrade(strfldStockTakeGrade As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeGrade", .SqlDbType = SqlDbType.VarChar, .Value = strfldStockTakeGrade}
	End Function
	Friend Shared Function LikeParamfldStockTakeGrade(strfldStockTakeGrade As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeGrade", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldStockTakeGrade) & "%"}
	End Function
	Friend Shared Function ParamfldStockTakeBBD(dtfldStockTakeBBD As Date) As SqlParameter
		' SQL Server's DateTime type cannot hold Date.MinValue, so an unset Date passed here fails
		' when the command runs.
		Return New SqlParameter With {.ParameterName = "@fldStockTakeBBD", .SqlDbType = SqlDbType.DateTime, .Value = dtfldStockTakeBBD}
	End Function
	Friend Shared Function ParamfldStockTakeEAN(lngfldStockTakeEAN As Long) As SqlParameter
		' This EAN is carried as BigInt; a code with leading zeros therefore loses them.
		Return New SqlParameter With {.ParameterName = "@fldStockTakeEAN", .SqlDbType = SqlDbType.BigInt, .Value = lngfldStockTakeEAN}
	End Function
	Friend Shared Function ParamfldStockTakeProductPrice(decfldStockTakeProductPrice As Decimal?) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeProductPrice"
		sp.SqlDbType = SqlDbType.Money
		' A missing price is sent as DBNull, which is SQL NULL. Under SQL Server's default
		' ANSI_NULLS setting, a "[column] = @column" term with NULL matches no row, so Delete
		' removes nothing for it.
		If Not decfldStockTakeProductPrice.HasValue Then
			sp.Value = DBNull.Value
		Else
			sp.Value = decfldStockTakeProductPrice.Value
		End If
		Return sp

	End Function
	Friend Shared Function ParamfldStockTakeProductType(strfldStockTakeProductType As String) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeProductType"
		sp.SqlDbType = SqlDbType.VarChar
		' Unlike the exact-match helpers for description, package, code, barcode and grade, this
		' one turns Nothing into DBNull instead of storing Nothing as the value.
		If strfldStockTakeProductType Is Nothing Then
			sp.Value = DBNull.Value
		Else
			sp.Value = strfldStockTakeProductType
		End If
		Return sp

	End Function
	Friend Shared Function LikeParamfldStockTakeProductType(strfldStockTakeProductType As String) As SqlParameter
		' Used for contains-matching on the product type; the same name means it cannot share a
		' command with ParamfldStockTakeProductType.
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductType", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldStockTakeProductType) & "%"}
	End Function
	Friend Shared Function ParamfldStockTakeProductQtyCurrent(intfldStockTakeProductQtyCurrent As Integer?) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeProductQtyCurrent"
		sp.SqlDbType = SqlDbType.Int
		' A missing current quantity becomes DBNull, so this helper is meant for writing values;
		' Lookup rejects DBNull values.
		If Not intfldStockTakeProductQtyCurrent.HasValue Then
			sp.Value = DBNull.Value
		Else
			sp.Value = intfldStockTakeProductQtyCurrent.Value
		End If
		Return sp

	End Function
	Friend Shared Function ParamfldStockTakeProductWeightCurrent(decfldStockTakeProductWeightCurrent As Decimal?) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeProductWeightCurrent"
		sp.SqlDbType = SqlDbType.Money
		' A missing current weight becomes DBNull; otherwise the value is sent as money, which has
		' four decimal places.
		If Not decfldStockTakeProductWeightCurrent.HasValue Then
			sp.Value = DBNull.Value
		Else
			sp.Value = decfldStockTakeProductWeightCurrent.Value
		End If
		Return sp

	End Function
	Friend Shared Function ParamfldStockTakeProductSpecie(strfldStockTakeProductSpecie As String) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeProductSpecie"
		sp.SqlDbType = SqlDbType.VarChar
		' Nothing becomes DBNull, which these Lookup functions reject with a "Cannot select by
		' data type" error.
		If strfldStockTakeProductSpecie Is Nothing Then
			sp.Value = DBNull.Value
		Else
			sp.Value = strfldStockTakeProductSpecie
		End If
		Return sp

	End Function
	Friend Shared Function LikeParamfldStockTakeProductSpecie(strfldStockTakeProductSpecie As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldStockTakeProductSpecie", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldStockTakeProductSpecie) & "%"}
	End Function
	Friend Shared Function ParamfldStockTakeDate(dtfldStockTakeDate As Date?) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeDate"
		sp.SqlDbType = SqlDbType.DateTime
		' A missing stock-take date becomes DBNull. A supplied date is subject to the same
		' DateTime range limit as the BBD helper.
		If Not dtfldStockTakeDate.HasValue Then
			sp.Value = DBNull.Value
		Else
			sp.Value = dtfldStockTakeDate.Value
		End If
		Return sp
	End Function
	Friend Shared Function ParamfldStockTakeSerial(lngfldStockTakeSerial As Long?) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeSerial"
		sp.SqlDbType = SqlDbType.BigInt
		' The serial follows the same rule: no value gives DBNull, otherwise a BigInt.
		If Not lngfldStockTakeSerial.HasValue Then
			sp.Value = DBNull.Value
		Else
			sp.Value = lngfldStockTakeSerial.Value
		End If
		Return sp
	End Function
	Friend Shared Function ParamfldStockTakeLocationID(lngfldStockTakeLocationID As Long?) As SqlParameter
		Dim sp As New SqlParameter
		sp.ParameterName = "@fldStockTakeLocationID"
		sp.SqlDbType = SqlDbType.BigInt
		' The location ID follows the same rule: no value gives DBNull, otherwise a BigInt.
		If Not lngfldStockTakeLocationID.HasValue Then
			sp.Value = DBNull.Value
		Else
			sp.Value = lngfldStockTakeLocationID.Value
		End If
		Return sp
	End Function
	Friend Shared Function ParamStockTakeScannedCode(strStockTakeScannedCode As String) As SqlParameter
		Dim sp As New SqlParameter
		' This column name has no "fld" prefix, so Delete recovers [StockTakeScannedCode]. It is
		' the only helper that sends NVarChar, which keeps Unicode text intact.
		sp.ParameterName = "@StockTakeScannedCode"
		sp.SqlDbType = SqlDbType.NVarChar
		If strStockTakeScannedCode Is Nothing Then
			sp.Value = DBNull.Value
		Else
			sp.Value = strStockTakeScannedCode
		End If
		Return sp
	End Function
	Friend Shared Function LikeParamStockTakeScannedCode(strStockTakeScannedCode As String) As SqlParameter
		' The contains-match form is sent as NVarChar too, matching the exact-match helper above.
		Return New SqlParameter With {.ParameterName = "@StockTakeScannedCode", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strStockTakeScannedCode) & "%"}
	End Function
#End Region

	Partial Friend Class clsDtStockTake
		Inherits TypedTableBase(Of clsDrStockTake)

		''' <summary>
		''' Each field holds one column of this typed table and backs the matching read-only Column
		''' property.
		''' </summary>
		Private m_dcfldStockTakeID As DataColumn
		Private m_dcfldStockTakeProductDescription As DataColumn
		Private m_dcfldStockTakeProductPackage As DataColumn
		Private m_dcfldStockTakeProductWeight As DataColumn
		Private m_dcfldStockTakeProductQty As DataColumn
		Private m_dcfldStockTakeProductCode As DataColumn
		Private m_dcfldStockTakeProductBarCode As DataColumn
		Private m_dcfldStockTakeGrade As DataColumn
		Private m_dcfldStockTakeBBD As DataColumn
		Private m_dcfldStockTakeEAN As DataColumn
		Private m_dcfldStockTakeProductPrice As DataColumn
		Private m_dcfldStockTakeProductType As DataColumn
		Private m_dcfldStockTakeProductQtyCurrent As DataColumn
		Private m_dcfldStockTakeProductWeightCurrent As DataColumn
		Private m_dcfldStockTakeProductSpecie As DataColumn
		Private m_dcfldStockTakeDate As DataColumn
		Private m_dcfldStockTakeSerial As DataColumn
		Private m_dcfldStockTakeLocationID As DataColumn
		Private m_dcStockTakeScannedCode As DataColumn

		''' <summary>
		''' The table name is set before the columns are built, and BeginInit/EndInit defer the
		''' DataTable's constraint and expression setup until InitClass has finished.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "StockTake"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub
		''' <summary>
		''' Copies table-level settings from an existing DataTable. CaseSensitive, Locale and
		''' Namespace are copied only when they differ from the owning DataSet, so a table without a
		''' DataSet throws NullReferenceException here.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub
		''' <summary>
		''' The base constructor restores the table from the serialized data, and InitVars then runs
		''' on the restored table.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		''' <summary>
		''' Returns the field as set up during construction; it is Nothing until that setup has run.
		''' </summary>
		Public ReadOnly Property fldStockTakeIDColumn As DataColumn
			Get
				Return m_dcfldStockTakeID
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductDescriptionColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductDescription
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductPackageColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductPackage
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductWeightColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductWeight
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductQtyColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductQty
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductCodeColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductCode
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductBarCodeColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductBarCode
			End Get
		End Property
		Public ReadOnly Property fldStockTakeGradeColumn As DataColumn
			Get
				Return m_dcfldStockTakeGrade
			End Get
		End Property
		Public ReadOnly Property fldStockTakeBBDColumn As DataColumn
			Get
				Return m_dcfldStockTakeBBD
			End Get
		End Property
		Public ReadOnly Property fldStockTakeEANColumn As DataColumn
			Get
				Return m_dcfldStockTakeEAN
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductPriceColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductPrice
			End Get
		End Property
		Public ReadOnly Property fldStockTakeProductTypeColumn As DataColumn
			Get
				Return m_dcfldStockTakeProductType
			End Get
		End Property

		''' <summary>
		''' All four events share one handler type, covering the before and after moments of a
		''' change or a delete. None of the code shown here raises them.
		''' </summary>
		Public Event StockTakeRowChanging As StockTakeRowChangeEventHandler
		Public Event StockTakeRowChanged As StockTakeRowChangeEventHandler
		Public Event StockTakeRowDeleting As StockTakeRowChangeEventHandler
		Public Event StockTakeRowDeleted As StockTakeRowChangeEventHandler

	End Class

End Class
