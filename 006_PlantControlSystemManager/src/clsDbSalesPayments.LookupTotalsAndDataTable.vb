' Looks up, totals and deletes sales payment records, both in memory and in the SalesPayments
' database table. The two Lookup methods turn SqlParameters into a DataTable.Select filter over
' the nested typed table. The Param functions build parameters that those lookups can use. The
' aggregate methods run SUM queries that return zero when no rows match. Each aggregate comes in
' overloads that either open their own connection from Connection.PcsConnectionString or run on a
' caller-supplied connection and transaction. Every database method rethrows ThreadAbortException
' unchanged and wraps any other error in an ApplicationException that names the method and keeps
' the original as its inner exception.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Linq

#End Region

Partial Friend NotInheritable Class clsDbSalesPayments

#Region " LookupDataRowFromTable "
	''' <summary>
	''' Builds one "column = literal" clause per parameter, joins the clauses with AND, and returns
	''' the first matching row, or Nothing when none match. With no parameters the filter is an
	''' empty string, which Select treats as matching every row, so the first row of the table is
	''' returned.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(dtTable As clsDtSalesPayments, ParamArray aspParams() As SqlParameter) As clsDrSalesPayments

		'' Create Filter String
		Dim lstrParams As New List(Of String)()
		Try
			For Each pParam As SqlParameter In aspParams
				' The column name is the parameter name with its first character removed, so a
				' name without the leading "@" would lose a real letter and filter on the wrong
				' column.
				If (Not pParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				If TypeOf pParam.Value Is String Then
					' Embedded single quotes are doubled so the value stays one string literal in
					' the filter: the value O'Brien becomes 'O''Brien'.
					lstrParams.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf pParam.Value Is Boolean Then
					' Concatenating a Boolean gives True or False, which the filter expression
					' reads as a Boolean literal.
					lstrParams.Add(pParam.ParameterName.Substring(1) & " = " & CBool(pParam.Value))
				ElseIf TypeOf pParam.Value Is DateTime Then
					' The invariant culture fixes the month/day order and separators inside the
					' #...# date literal, so a machine's regional settings cannot swap day and
					' month.
					lstrParams.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pParam.Value))
				ElseIf IsNumeric(pParam.Value) Then
					' This test comes after the String, Boolean and DateTime branches, so only
					' numeric values reach it. The invariant format keeps "." as the decimal
					' point: ParamfldPaymentAmount(12.5D) becomes fldPaymentAmount = 12.5, not
					' 12,5.
					lstrParams.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))
				ElseIf TypeOf pParam.Value Is System.Guid Then
					' A Guid is written as its quoted string form.
					lstrParams.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString & "'")
				Else
					' Any other value type is rejected here instead of being written into the
					' filter.
					Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType.ToString & "' on field [" & pParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'' Select Rows from Table
			Dim dr() As clsDrSalesPayments = CType(dtTable.Select(String.Join(" AND ", lstrParams.ToArray)), clsDrSalesPayments())

			'' Unique Row, return it
			If ((dr Is Nothing) OrElse (dr.Length = 0)) Then Return Nothing

			'' Return Result
			Return dr(0)

		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts pass through unwrapped, so the runtime's abort handling still sees its
			' own exception type.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.LookupDataRowFromTable: Error filtering data in table ""SalesPayments"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Uses the same filter rules as LookupDataRowFromTable but returns every match, copied into a
	''' new table. Callers can therefore change the result without touching dtTable. When nothing
	''' matches, the result is an empty table, not Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(dtTable As clsDtSalesPayments, ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

		'' Create Filter String
		Dim lstrParams As New List(Of String)()
		Try

			'' Create Result Table
			Dim dtResultTable As New clsDtSalesPayments

			For Each pParam As SqlParameter In aspParams
				' A single If/ElseIf chain replaces the separate guard used in
				' LookupDataRowFromTable, and it produces the same filter clauses.
				If (Not pParam.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				ElseIf TypeOf pParam.Value Is String Then
					lstrParams.Add(pParam.ParameterName.Substring(1) & " = '" & CStr(pParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf pParam.Value Is Boolean Then
					lstrParams.Add(pParam.ParameterName.Substring(1) & " = " & CBool(pParam.Value))
				ElseIf TypeOf pParam.Value Is DateTime Then
					lstrParams.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, pParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", pParam.Value))
				ElseIf IsNumeric(pParam.Value) Then
					lstrParams.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, pParam.ParameterName.Substring(1) & " = {0}", pParam.Value))
				ElseIf TypeOf pParam.Value Is System.Guid Then
					lstrParams.Add(pParam.ParameterName.Substring(1) & " = '" & pParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & pParam.Value.GetType.ToString & "' on field [" & pParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'' Select Rows from Table
			Dim dr() As clsDrSalesPayments = CType(dtTable.Select(String.Join(" AND ", lstrParams.ToArray)), clsDrSalesPayments())

			if dr Is Nothing then return dtResultTable

			'' Copy Rows into New Result Table
			For Each drSelected As clsDrSalesPayments in dr
				' ImportRow copies each row's values and row state into the result table. The
				' selected rows stay owned by dtTable.
				dtResultTable.ImportRow(drSelected)
			Next

			'' Return Result Table
			Return dtResultTable

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.LookupDataTableFromTable: Error filtering data in table ""SalesPayments"": " & ex.Message, ex)
		End Try

	End Function
#End Region

#Region " Parameter Creation Functions "

	''' <summary>
	''' The Param functions set explicit SQL types (BigInt for Long IDs, Money for the Decimal
	''' amount). Their Long and Decimal values take the numeric branch when passed to the Lookup
	''' methods.
	''' </summary>
	Friend Shared Function ParamfldSaleID(lngfldSaleID As Long) As SqlParameter
		Dim prmData As New SqlParameter
			prmData.ParameterName = "@fldSaleID"
			prmData.SqlDbType = SqlDbType.BigInt
			prmData.Value = lngfldSaleID
		Return prmData
	End Function

	Friend Shared Function ParamfldPaymentID(lngfldPaymentID As Long) As SqlParameter
		Dim prmData As New SqlParameter
			prmData.ParameterName = "@fldPaymentID"
			prmData.SqlDbType = SqlDbType.BigInt
			prmData.Value = lngfldPaymentID
		Return prmData
	End Function

	Friend Shared Function ParamfldPaymentAmount(decfldPaymentAmount As Decimal) As SqlParameter
		Dim prmData As New SqlParameter
			prmData.ParameterName = "@fldPaymentAmount"
			prmData.SqlDbType = SqlDbType.Money
			prmData.Value = decfldPaymentAmount
		Return prmData
	End Function

#End Region

#Region " GetTotal "

	''' <summary>
	''' Opens and disposes its own connection for one scalar query that sums every payment for the
	''' sale.
	''' </summary>
	Friend Shared Function GetTotal(lngfldSaleID As Long) As Decimal
		Try
			Dim sSQL As String
			sSQL = "SELECT SUM([fldPaymentAmount]) FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID"

			Using cnMain As New SqlConnection(Connection.PcsConnectionString)
				cnMain.Open()

				Using cmdCommand As New SqlCommand(sSQL, cnMain)

					'' Set Parameters
					cmdCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

					'' Execute Command
					Dim value As Object = cmdCommand.ExecuteScalar()
					' SUM over no matching rows returns NULL, which arrives as DBNull. In that
					' case the assignment is skipped and the function's implicit return value
					' stays at its default of zero.
					If value IsNot Nothing AndAlso TypeOf value Is DBNull = False Then GetTotal = CDec(value)

				End Using

				cnMain.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetTotal: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' The caller's connection must already be open. This overload neither opens nor closes it, so
	''' the caller keeps ownership.
	''' </summary>
	Friend Shared Function GetTotal(scConnection As SqlConnection,lngfldSaleID As Long) As Decimal
		Try
			Dim sSQL As String
			sSQL = "SELECT SUM([fldPaymentAmount]) FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID"

			Using cmdCommand As New SqlCommand(sSQL, scConnection)

				'' Set Parameters
				cmdCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

				'' Execute Command
				Dim value As Object = cmdCommand.ExecuteScalar()
				' Zero is returned explicitly when no payment rows exist, matching the result of
				' the self-connecting overload.
				If value Is Nothing OrElse TypeOf value Is DBNull Then Return 0D
				Return CDec(value)

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetTotal: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Passing the transaction enlists the command in it. ADO.NET refuses to run a command on a
	''' connection with a pending transaction unless that transaction is set.
	''' </summary>
	Friend Shared Function GetTotal(scConnection As SqlConnection, stTransaction As SqlTransaction,lngfldSaleID As Long) As Decimal
		Try
			Dim sSQL As String
			sSQL = "SELECT SUM([fldPaymentAmount]) FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID"

			Using cmdCommand As New SqlCommand(sSQL, scConnection, stTransaction)

				'' Set Parameters
				cmdCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

				'' Execute Command
				Dim value As Object = cmdCommand.ExecuteScalar()
				If value Is Nothing OrElse TypeOf value Is DBNull Then Return 0D
				Return CDec(value)

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetTotal: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region " GetPaymentTotal "
	''Get total for this paymenttype from a sale
	Friend Shared Function GetPaymentTotal(lngSaleID As Long, lngPaymentID As Long) As Decimal
		Try
			Dim sSQL As String
			' Filters on both the sale and the payment type, so a sale paid partly in cash and
			' partly by card gives a separate total for each payment ID.
			sSQL = "SELECT SUM([fldPaymentAmount]) FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

			Dim decTotal As Decimal
			Using cnMain As New SqlConnection(Connection.PcsConnectionString)
				cnMain.Open()

				Using cmdCommand As New SqlCommand(sSQL, cnMain)

					'' Set Parameters
					cmdCommand.Parameters.AddWithValue("@fldSaleID", lngSaleID)
					cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngPaymentID)

					'' Execute Command
					Dim value As Object = cmdCommand.ExecuteScalar()
					If value IsNot Nothing AndAlso TypeOf value Is DBNull = False Then
						decTotal = CDec(value)
					End If
				End Using
				cnMain.Close()
			End Using
			Return decTotal
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetPaymentTotal: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function

	Friend Shared Function GetPaymentTotal(scConnection As SqlConnection, stTransaction As SqlTransaction, lngSaleID As Long, lngPaymentID As Long) As Decimal
		Try
			Dim sSQL As String
			sSQL = "SELECT SUM([fldPaymentAmount]) FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

			' The total starts at zero and stays zero when the sum is NULL.
			Dim decTotal As Decimal
			Using cmdCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				'' Set Parameters
				cmdCommand.Parameters.AddWithValue("@fldSaleID", lngSaleID)
				cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngPaymentID)

				'' Execute Command
				Dim value As Object = cmdCommand.ExecuteScalar()
				If value IsNot Nothing AndAlso TypeOf value Is DBNull = False Then
					decTotal = CDec(value)
				End If
			End Using
			Return decTotal
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetPaymentTotal: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function

	''Get total for this paymenttype across all sales for a shift
	Friend Shared Function GetPaymentTotalForShift(lngShiftID As Long, lngPaymentID As Long) As Decimal
		Try
			Dim sSQL As String
			' The join to Sales selects payments by their sale's shift. Payment rows with no
			' matching Sales row are excluded from the sum.
			sSQL = "SELECT SUM([fldPaymentAmount]) FROM [SalesPayments] sp INNER JOIN [Sales] s ON sp.fldSaleID = s.fldSaleID WHERE s.[fldSalesShiftID] = @fldSalesShiftID AND sp.[fldPaymentID] = @fldPaymentID"

			Dim decTotal As Decimal
			Using cnMain As New SqlConnection(Connection.PcsConnectionString)
				cnMain.Open()

				Using cmdCommand As New SqlCommand(sSQL, cnMain)

					'' Set Parameters
					cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
					cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngPaymentID)

					'' Execute Command
					Dim value As Object = cmdCommand.ExecuteScalar()
					If value IsNot Nothing AndAlso TypeOf value Is DBNull = False Then
						decTotal = CDec(value)
					End If
				End Using
				cnMain.Close()
			End Using
			Return decTotal
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetPaymentTotalForShift: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Runs the same shift query as the overload above, but on the caller's connection and inside
	''' the caller's transaction.
	''' </summary>
	Friend Shared Function GetPaymentTotalForShift(scConnection As SqlConnection, stTransaction As SqlTransaction, lngShiftID As Long, lngPaymentID As Long) As Decimal
		Try
			Dim sSQL As String
			sSQL = "SELECT SUM([fldPaymentAmount]) FROM [SalesPayments] sp INNER JOIN [Sales] s ON sp.fldSaleID = s.fldSaleID WHERE s.[fldSalesShiftID] = @fldSalesShiftID AND sp.[fldPaymentID] = @fldPaymentID"

			Dim decTotal As Decimal
			Using cmdCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				'' Set Parameters
				cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
				cmdCommand.Parameters.AddWithValue("@fldPaymentID", lngPaymentID)

				'' Execute Command
				Dim value As Object = cmdCommand.ExecuteScalar()
				If value IsNot Nothing AndAlso TypeOf value Is DBNull = False Then
					decTotal = CDec(value)
				End If
			End Using
			Return decTotal
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetPaymentTotalForShift: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region " GetChangeTotalForShift"
	''' <summary>
	''' Opens a connection and a transaction only to satisfy the transactional overload. It commits
	''' after the read, and an exception skips the commit so the Using blocks dispose both.
	''' </summary>
	Friend Shared Function GetChangeTotalForShift(ByVal lngShiftID As Long, lngCashPaymentID As Long) As Decimal

		Using scConnection As New SqlConnection(Connection.PcsConnectionString)
			scConnection.Open()
			Using stTransaction As SqlTransaction = scConnection.BeginTransaction
				GetChangeTotalForShift = GetChangeTotalForShift(scConnection, stTransaction, lngShiftID, lngCashPaymentID)
				stTransaction.Commit()
			End Using
			scConnection.Close()
		End Using

	End Function

	Friend Shared Function GetChangeTotalForShift(ByVal scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngShiftID As Long, lngCashPaymentID As Long) As Decimal
		''Changes are only paid in cash
		Try
			Dim sSQL As String

			' For each sale in the shift, the inner query totals that sale's cash payments. Change
			' is that cash total minus fldSaleGrandTotalEx, clamped at zero, and the outer SUM
			' adds these up. For example, cash of 50.00 on a 45.00 sale gives 5.00, and cash of
			' 20.00 gives 0. Sales without cash payments are absent from the inner query and add
			' nothing.
			sSQL = "SELECT SUM(" + _
			"CASE WHEN (pa.[Amount] - s.[fldSaleGrandTotalEx]) < 0 THEN 0 ELSE pa.[Amount] - s.[fldSaleGrandTotalEx] END" + _
			") FROM (" + _
			"SELECT [fldSaleID], SUM([fldPaymentAmount]) AS 'Amount' FROM [SalesPayments] WHERE [fldPaymentID] = @fldCashPaymentID GROUP BY [fldSaleID]" + _
			") pa INNER JOIN [Sales] s ON pa.[fldSaleID] = s.[fldSaleID] WHERE s.[fldSalesShiftID] = @fldSalesShiftID"
			'Use aggregates, we are returning 1 record with 1 field

			Dim decTotal As Decimal
			Using cmdCommand As New SqlCommand(sSQL, scConnection, stTransaction)

				'' Set Parameters
				cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngShiftID)
				cmdCommand.Parameters.AddWithValue("@fldCashPaymentID", lngCashPaymentID)

				'' Execute Command
				Dim value As Object = cmdCommand.ExecuteScalar()
				If value IsNot Nothing AndAlso TypeOf value Is DBNull = False Then
					decTotal = CDec(value)
				End If

			End Using
			' A shift with no cash sales makes the outer SUM NULL, so zero is returned.
			Return decTotal
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetChangeTotalForShift: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region " Delete "

	''' <summary>
	''' Removes every payment row for the sale in one statement on its own connection. When no rows
	''' match, it runs without error.
	''' </summary>
	Friend Shared Sub Delete(lngfldSaleID As Long)

		Try
			Dim sSQL As String
			sSQL = "DELETE FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID"

			Using clsConnection As New SqlConnection(Connection.PcsConnectionString)

				clsConnection.Open()

				Using clsCommand As New SqlCommand(sSQL, clsConnection)

					'' Set Parameters
					clsCommand.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)

					'' Delete Row
					clsCommand.ExecuteNonQuery()

				End Using

				clsConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.Delete: Error deleting data from table ""SalesPayments"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " DataTable "
	Partial Friend Class clsDtSalesPayments
		Inherits TypedTableBase(Of clsDrSalesPayments)

		''' <summary>
		''' Backing fields for the three column properties.
		''' </summary>
		Private m_dcfldSaleID As DataColumn
		Private m_dcfldPaymentID As DataColumn
		Private m_dcfldPaymentAmount As DataColumn

		''' <summary>
		''' The table name is set before initialisation. BeginInit and EndInit bracket InitClass, so
		''' the table is treated as initialising while it is built.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "SalesPayments"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings from another table, not its columns or rows.
		''' CaseSensitive, Locale and Namespace are copied only where they differ from the source
		''' table's DataSet, so the source table must belong to a DataSet.
		''' </summary>
		Friend Sub New(table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
			If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' Rebuilds the table from serialized data, then calls InitVars.
		''' </summary>
		Protected Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Public ReadOnly Property fldSaleIDColumn() As DataColumn
			Get
				Return Me.m_dcfldSaleID
			End Get
		End Property

		Public ReadOnly Property fldPaymentIDColumn() As DataColumn
			Get
				Return Me.m_dcfldPaymentID
			End Get
		End Property

		Public ReadOnly Property fldPaymentAmountColumn() As DataColumn
			Get
				Return Me.m_dcfldPaymentAmount
			End Get
		End Property

		''' <summary>
		''' Counts every entry in Rows, including rows marked deleted but not yet accepted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Casts the row at the index to the typed row class. An index outside 0 to Count - 1
		''' throws from the Rows collection.
		''' </summary>
		Public Default ReadOnly Property Item(index As Integer) As clsDrSalesPayments
			Get
				Return CType(Me.Rows(index), clsDrSalesPayments)
			End Get
		End Property

		Public Event SalesPaymentsRowChanging As clsDtSalesPayments.SalesPaymentsRowChangeEventHandler

		Public Event SalesPaymentsRowChanged As clsDtSalesPayments.SalesPaymentsRowChangeEventHandler

		Public Event SalesPaymentsRowDeleting As clsDtSalesPayments.SalesPaymentsRowChangeEventHandler

	End Class
#End Region

End Class
