' Maps the SQL Server Sales table: constants record the SqlDbType of each column, and two Insert
' overloads each add one row. Both build a parameterised INSERT whose bracketed column names and
' "@" placeholders come from the class's FieldName constants, open a fresh connection from
' Connection.PcsConnectionString, bind every argument (Nothing becomes DBNull) and execute. The
' Function form leaves the sale ID out and reads @@Identity back on the same connection as the new
' ID. The Sub form takes the ID from the caller and returns nothing. Both wrap any failure except
' a thread abort in an ApplicationException.
Partial Friend NotInheritable Class clsDbSales

#Region "Public properites"
	''' <summary>
	''' Each constant records the SQL type of one Sales column. The Insert methods below name the
	''' same SqlDbType values inline rather than reading these constants, so changing a column type
	''' means editing the constant and every matching Parameters.Add call together.
	''' </summary>
	Public Const FieldTypefldSaleID As SqlDbType = SqlDbType.BigInt
	''' <summary>
	''' SQL Server DateTime only holds dates from 1753-01-01 and rounds times to about 3 ms. A sale
	''' date of Date.MinValue therefore fails at execution, while the UTC tender timestamp, typed
	''' DateTime2, keeps the full .NET range and precision.
	''' </summary>
	Public Const FieldTypefldSaleDateTime As SqlDbType = SqlDbType.DateTime
	Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt
	Public Const FieldTypefldCustomerID As SqlDbType = SqlDbType.BigInt
	Public Const FieldTypefldSaleMoneyReceived As SqlDbType = SqlDbType.Money
	Public Const FieldTypefldDiscountResonID As SqlDbType = SqlDbType.BigInt
	Public Const FieldTypefldDiscountTypeID As SqlDbType = SqlDbType.BigInt
	Public Const FieldTypefldSaleDiscount As SqlDbType = SqlDbType.Money
	''' <summary>
	''' VarChar parameters are added without a size, so SqlClient sizes each one from the string
	''' passed; the column's own length limit on the server still applies.
	''' </summary>
	Public Const FieldTypefldSaleInvoiceNumber As SqlDbType = SqlDbType.VarChar
	Public Const FieldTypefldSaleMarkDown As SqlDbType = SqlDbType.Money
	Public Const FieldTypefldSaleComputerName As SqlDbType = SqlDbType.VarChar
	Public Const FieldTypefldSalesShiftID As SqlDbType = SqlDbType.BigInt
	Public Const FieldTypefldSaleGrandTotalEx As SqlDbType = SqlDbType.Money
	Public Const FieldTypefldSaleHoldComment As SqlDbType = SqlDbType.VarChar
	Public Const FieldTypefldSaledHold As SqlDbType = SqlDbType.Bit
	Public Const FieldTypefldSalePostcode As SqlDbType = SqlDbType.VarChar
	Public Const FieldTypefldSaleComplete As SqlDbType = SqlDbType.Bit
	Public Const FieldTypefldSaleInTender As SqlDbType = SqlDbType.VarChar
	Public Const FieldTypefldSaleTaxTotal As SqlDbType = SqlDbType.Money
	Public Const FieldTypefldSaleExported As SqlDbType = SqlDbType.Bit
	Public Const FieldTypeSaleNotes As SqlDbType = SqlDbType.VarChar
	Public Const FieldTypeSaleInTenderTimestampUtc As SqlDbType = SqlDbType.DateTime2
#End Region

	''' <summary>
	''' Inserts a new record to the "Sales" table with the supplied field values.
	''' </summary>
	''' <returns>Returns the ID of the inserted record (identity).</returns>
	Friend Shared Function Insert( _
		dtfldSaleDateTime As Date, _
		shtfldOperatorCode As System.Nullable(Of Int16), _
		lngfldCustomerID As Int64, _
		decfldSaleMoneyReceived As Decimal, _
		lngfldDiscountResonID As System.Nullable(Of Int64), _
		lngfldDiscountTypeID As System.Nullable(Of Int64), _
		decfldSaleDiscount As System.Nullable(Of Decimal), _
		strfldSaleInvoiceNumber As String, _
		decfldSaleMarkDown As System.Nullable(Of Decimal), _
		strfldSaleComputerName As String, _
		lngfldSalesShiftID As System.Nullable(Of Int64), _
		decfldSaleGrandTotalEx As System.Nullable(Of Decimal), _
		strfldSaleHoldComment As String, _
		blnfldSaledHold As System.Nullable(Of Boolean), _
		strfldSalePostcode As String, _
		blnfldSaleComplete As System.Nullable(Of Boolean), _
		strfldSaleInTender As String, _
		decfldSaleTaxTotal As System.Nullable(Of Decimal), _
		blnfldSaleExported As System.Nullable(Of Boolean), _
		strSaleNotes As String, _
		dtSaleInTenderTimestampUtc As System.Nullable(Of Date) _
	) As Int64

		' Query building, connection opening and execution all sit inside this Try, so any failure
		' leaves the method as one ApplicationException from the Catch below.
		Try

			' Generate query
			Dim strSQL As String = ""
			' Column names are bracketed so names that clash with keywords still parse. The sale
			' ID column is left out, so the server generates it. This list must match the VALUES
			' list position by position: parameters bind by name, but columns bind to values by
			' position.
			strSQL &= "INSERT INTO [Sales] ("
			strSQL &= "[" & clsDbSales.FieldNamefldSaleDateTime & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldOperatorCode & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldCustomerID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleMoneyReceived & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldDiscountResonID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldDiscountTypeID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleDiscount & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleInvoiceNumber & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleMarkDown & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleComputerName & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSalesShiftID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleGrandTotalEx & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleHoldComment & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaledHold & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSalePostcode & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleComplete & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleInTender & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleTaxTotal & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleExported & "], "
			strSQL &= "[" & clsDbSales.FieldNameSaleNotes & "], "
			strSQL &= "[" & clsDbSales.FieldNameSaleInTenderTimestampUtc & "]"
			' Each placeholder is "@" plus the same FieldName constant used for its column, which
			' is exactly the name the Parameters.Add calls use; a mismatch leaves a placeholder
			' unbound and the server reports a missing parameter.
			strSQL &= ") VALUES ("
			strSQL &= "@" & clsDbSales.FieldNamefldSaleDateTime & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldOperatorCode & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldCustomerID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleMoneyReceived & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldDiscountResonID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldDiscountTypeID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleDiscount & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleInvoiceNumber & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleMarkDown & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleComputerName & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSalesShiftID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleGrandTotalEx & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleHoldComment & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaledHold & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSalePostcode & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleComplete & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleInTender & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleTaxTotal & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleExported & ", "
			strSQL &= "@" & clsDbSales.FieldNameSaleNotes & ", "
			strSQL &= "@" & clsDbSales.FieldNameSaleInTenderTimestampUtc
			strSQL &= ")"

			' A new connection is opened per call and released by End Using even when an exception
			' escapes, so nothing is held between calls and no caller setup is needed beyond a
			' valid connection string.
			Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cn.Open()

				' Create command
				Using cmd As New SqlClient.SqlCommand(strSQL, cn)
					' Thirty seconds per command; a slower insert raises a timeout SqlException,
					' which reaches the caller wrapped like any other error.
					cmd.CommandTimeout = 30

					' The sale date, customer ID and money received are non-nullable arguments, so
					' they are always bound directly and this method never writes NULL to those
					' columns.
					cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleDateTime, SqlDbType.DateTime) _
						.Value = dtfldSaleDateTime
					' Every Nullable or String argument follows this pattern. Nothing becomes
					' DBNull.Value because SqlClient treats a parameter whose Value is Nothing as
					' not supplied and the command fails, whereas DBNull writes SQL NULL. Both
					' branches add a parameter of the same name and type, so 21 parameters are
					' bound either way.
					If shtfldOperatorCode Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldOperatorCode, SqlDbType.SmallInt) _
							.Value = DBNull.Value
					Else
						' Assigning the Nullable to Value boxes its underlying Int16, so an
						' operator code of 7 is sent as SmallInt 7.
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldOperatorCode, SqlDbType.SmallInt) _
							.Value = shtfldOperatorCode
					End If
					cmd.Parameters.Add("@" & clsDbSales.FieldNamefldCustomerID, SqlDbType.BigInt) _
						.Value = lngfldCustomerID
					' SQL Money keeps four decimal places, so a Decimal with more fractional
					' digits does not round-trip exactly.
					cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleMoneyReceived, SqlDbType.Money) _
						.Value = decfldSaleMoneyReceived
					If lngfldDiscountResonID Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountResonID, SqlDbType.BigInt) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountResonID, SqlDbType.BigInt) _
							.Value = lngfldDiscountResonID
					End If
					If lngfldDiscountTypeID Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountTypeID, SqlDbType.BigInt) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountTypeID, SqlDbType.BigInt) _
							.Value = lngfldDiscountTypeID
					End If
					If decfldSaleDiscount Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleDiscount, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleDiscount, SqlDbType.Money) _
							.Value = decfldSaleDiscount
					End If
					' For strings only Nothing maps to NULL; a zero-length string is stored as an
					' empty value, so callers choose between the two deliberately.
					If strfldSaleInvoiceNumber Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInvoiceNumber, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInvoiceNumber, SqlDbType.VarChar) _
							.Value = strfldSaleInvoiceNumber
					End If
					If decfldSaleMarkDown Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleMarkDown, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleMarkDown, SqlDbType.Money) _
							.Value = decfldSaleMarkDown
					End If
					If strfldSaleComputerName Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComputerName, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComputerName, SqlDbType.VarChar) _
							.Value = strfldSaleComputerName
					End If
					If lngfldSalesShiftID Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalesShiftID, SqlDbType.BigInt) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalesShiftID, SqlDbType.BigInt) _
							.Value = lngfldSalesShiftID
					End If
					If decfldSaleGrandTotalEx Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleGrandTotalEx, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleGrandTotalEx, SqlDbType.Money) _
							.Value = decfldSaleGrandTotalEx
					End If
					If strfldSaleHoldComment Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleHoldComment, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleHoldComment, SqlDbType.VarChar) _
							.Value = strfldSaleHoldComment
					End If
					' A Nullable(Of Boolean) with no value stores NULL in the Bit column, so the
					' hold, complete and exported flags each have three possible states in the
					' table.
					If blnfldSaledHold Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaledHold, SqlDbType.Bit) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaledHold, SqlDbType.Bit) _
							.Value = blnfldSaledHold
					End If
					If strfldSalePostcode Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalePostcode, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalePostcode, SqlDbType.VarChar) _
							.Value = strfldSalePostcode
					End If
					If blnfldSaleComplete Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComplete, SqlDbType.Bit) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComplete, SqlDbType.Bit) _
							.Value = blnfldSaleComplete
					End If
					' The in-tender text and its UTC timestamp are separate arguments, each nulled
					' independently, so a row can carry one without the other.
					If strfldSaleInTender Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInTender, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInTender, SqlDbType.VarChar) _
							.Value = strfldSaleInTender
					End If
					If decfldSaleTaxTotal Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleTaxTotal, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleTaxTotal, SqlDbType.Money) _
							.Value = decfldSaleTaxTotal
					End If
					If blnfldSaleExported Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleExported, SqlDbType.Bit) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleExported, SqlDbType.Bit) _
							.Value = blnfldSaleExported
					End If
					If strSaleNotes Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleNotes, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleNotes, SqlDbType.VarChar) _
							.Value = strSaleNotes
					End If
					' This timestamp uses DateTime2, unlike the sale date, so it keeps
					' sub-millisecond precision. The value is stored exactly as given; this method
					' does no conversion to UTC.
					If dtSaleInTenderTimestampUtc Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleInTenderTimestampUtc, SqlDbType.DateTime2) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleInTenderTimestampUtc, SqlDbType.DateTime2) _
							.Value = dtSaleInTenderTimestampUtc
					End If
					' The count of affected rows is discarded; a constraint or type error surfaces
					' as an exception instead.
					cmd.ExecuteNonQuery()
				End Using

				' Create command
				Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", cn)
					' @@Identity is scoped to the session, so this query must run on the same
					' still-open connection as the INSERT above; on a new connection it would not
					' see the new row's ID. The numeric result is narrowed to Int64 by CLng, so
					' 1042 becomes 1042L. If the session has no identity value the result is
					' DBNull, CLng throws, and the Catch wraps it.
					cmd.CommandTimeout = 30

					' Return new value
					Insert = CLng(cmd.ExecuteScalar)
				End Using

				' End Using would close the connection anyway; this explicit Close runs only on
				' the success path.
				cn.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			' Ignore abort errors
			Throw
		Catch Ex As Exception
			' ThreadAbortException is rethrown unchanged by the Catch above, so only other
			' failures reach here. The message names the method and table and appends the original
			' text. The original exception is kept as InnerException, so callers can still
			' inspect, for example, a SqlException's error number.
			Throw New ApplicationException("clsDbSales.Insert: Error inserting record to table ""Sales"": " & Ex.Message, Ex)
		End Try

	End Function

	''' <summary>
	''' Inserts a new record to the "Sales" table with the supplied field values.
	''' </summary>
	Friend Shared Sub Insert( _
		lngfldSaleID As Int64, _
		dtfldSaleDateTime As Date, _
		shtfldOperatorCode As System.Nullable(Of Int16), _
		lngfldCustomerID As Int64, _
		decfldSaleMoneyReceived As Decimal, _
		lngfldDiscountResonID As System.Nullable(Of Int64), _
		lngfldDiscountTypeID As System.Nullable(Of Int64), _
		decfldSaleDiscount As System.Nullable(Of Decimal), _
		strfldSaleInvoiceNumber As String, _
		decfldSaleMarkDown As System.Nullable(Of Decimal), _
		strfldSaleComputerName As String, _
		lngfldSalesShiftID As System.Nullable(Of Int64), _
		decfldSaleGrandTotalEx As System.Nullable(Of Decimal), _
		strfldSaleHoldComment As String, _
		blnfldSaledHold As System.Nullable(Of Boolean), _
		strfldSalePostcode As String, _
		blnfldSaleComplete As System.Nullable(Of Boolean), _
		strfldSaleInTender As String, _
		decfldSaleTaxTotal As System.Nullable(Of Decimal), _
		blnfldSaleExported As System.Nullable(Of Boolean), _
		strSaleNotes As String, _
		dtSaleInTenderTimestampUtc As System.Nullable(Of Date) _
	)

		' This overload stores a caller-chosen sale ID instead of letting the server generate one,
		' and returns nothing because the ID is already known. No check for an existing ID is made
		' here; a clash with any key or constraint on the column comes back as the wrapped
		' ApplicationException.
		Try

			' Generate query
			Dim strSQL As String = ""
			strSQL &= "INSERT INTO [Sales] ("
			' The ID is the first column here and its placeholder is the first value below, which
			' keeps the two lists aligned. Apart from that column the list matches the
			' identity-returning overload, so a new column has to be added to both methods.
			strSQL &= "[" & clsDbSales.FieldNamefldSaleID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleDateTime & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldOperatorCode & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldCustomerID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleMoneyReceived & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldDiscountResonID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldDiscountTypeID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleDiscount & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleInvoiceNumber & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleMarkDown & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleComputerName & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSalesShiftID & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleGrandTotalEx & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleHoldComment & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaledHold & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSalePostcode & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleComplete & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleInTender & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleTaxTotal & "], "
			strSQL &= "[" & clsDbSales.FieldNamefldSaleExported & "], "
			strSQL &= "[" & clsDbSales.FieldNameSaleNotes & "], "
			strSQL &= "[" & clsDbSales.FieldNameSaleInTenderTimestampUtc & "]"
			strSQL &= ") VALUES ("
			strSQL &= "@" & clsDbSales.FieldNamefldSaleID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleDateTime & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldOperatorCode & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldCustomerID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleMoneyReceived & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldDiscountResonID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldDiscountTypeID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleDiscount & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleInvoiceNumber & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleMarkDown & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleComputerName & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSalesShiftID & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleGrandTotalEx & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleHoldComment & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaledHold & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSalePostcode & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleComplete & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleInTender & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleTaxTotal & ", "
			strSQL &= "@" & clsDbSales.FieldNamefldSaleExported & ", "
			strSQL &= "@" & clsDbSales.FieldNameSaleNotes & ", "
			strSQL &= "@" & clsDbSales.FieldNameSaleInTenderTimestampUtc
			strSQL &= ")"

			' Connection handling is the same as in the other overload. No @@Identity read
			' follows, so the connection serves only the single INSERT.
			Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cn.Open()

				' Create command
				Using cmd As New SqlClient.SqlCommand(strSQL, cn)
					cmd.CommandTimeout = 30

					' Bound as BigInt with no null branch, so every row written through this
					' overload carries an explicit ID; 500123 is stored as exactly that sale ID.
					cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleID, SqlDbType.BigInt) _
						.Value = lngfldSaleID
					cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleDateTime, SqlDbType.DateTime) _
						.Value = dtfldSaleDateTime
					' Null handling below is identical to the other overload: each Nothing
					' argument becomes DBNull.Value and is written as SQL NULL.
					If shtfldOperatorCode Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldOperatorCode, SqlDbType.SmallInt) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldOperatorCode, SqlDbType.SmallInt) _
							.Value = shtfldOperatorCode
					End If
					cmd.Parameters.Add("@" & clsDbSales.FieldNamefldCustomerID, SqlDbType.BigInt) _
						.Value = lngfldCustomerID
					cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleMoneyReceived, SqlDbType.Money) _
						.Value = decfldSaleMoneyReceived
					If lngfldDiscountResonID Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountResonID, SqlDbType.BigInt) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountResonID, SqlDbType.BigInt) _
							.Value = lngfldDiscountResonID
					End If
					If lngfldDiscountTypeID Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountTypeID, SqlDbType.BigInt) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldDiscountTypeID, SqlDbType.BigInt) _
							.Value = lngfldDiscountTypeID
					End If
					If decfldSaleDiscount Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleDiscount, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleDiscount, SqlDbType.Money) _
							.Value = decfldSaleDiscount
					End If
					If strfldSaleInvoiceNumber Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInvoiceNumber, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInvoiceNumber, SqlDbType.VarChar) _
							.Value = strfldSaleInvoiceNumber
					End If
					If decfldSaleMarkDown Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleMarkDown, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleMarkDown, SqlDbType.Money) _
							.Value = decfldSaleMarkDown
					End If
					If strfldSaleComputerName Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComputerName, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComputerName, SqlDbType.VarChar) _
							.Value = strfldSaleComputerName
					End If
					If lngfldSalesShiftID Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalesShiftID, SqlDbType.BigInt) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalesShiftID, SqlDbType.BigInt) _
							.Value = lngfldSalesShiftID
					End If
					If decfldSaleGrandTotalEx Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleGrandTotalEx, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleGrandTotalEx, SqlDbType.Money) _
							.Value = decfldSaleGrandTotalEx
					End If
					If strfldSaleHoldComment Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleHoldComment, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleHoldComment, SqlDbType.VarChar) _
							.Value = strfldSaleHoldComment
					End If
					If blnfldSaledHold Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaledHold, SqlDbType.Bit) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaledHold, SqlDbType.Bit) _
							.Value = blnfldSaledHold
					End If
					If strfldSalePostcode Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalePostcode, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSalePostcode, SqlDbType.VarChar) _
							.Value = strfldSalePostcode
					End If
					If blnfldSaleComplete Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComplete, SqlDbType.Bit) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleComplete, SqlDbType.Bit) _
							.Value = blnfldSaleComplete
					End If
					If strfldSaleInTender Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInTender, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleInTender, SqlDbType.VarChar) _
							.Value = strfldSaleInTender
					End If
					If decfldSaleTaxTotal Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleTaxTotal, SqlDbType.Money) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleTaxTotal, SqlDbType.Money) _
							.Value = decfldSaleTaxTotal
					End If
					If blnfldSaleExported Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleExported, SqlDbType.Bit) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNamefldSaleExported, SqlDbType.Bit) _
							.Value = blnfldSaleExported
					End If
					If strSaleNotes Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleNotes, SqlDbType.VarChar) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleNotes, SqlDbType.VarChar) _
							.Value = strSaleNotes
					End If
					' As in the other overload, the UTC timestamp is the only DateTime2 parameter;
					' the sale date above stays DateTime with its 1753 lower bound.
					If dtSaleInTenderTimestampUtc Is Nothing Then
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleInTenderTimestampUtc, SqlDbType.DateTime2) _
							.Value = DBNull.Value
					Else
						cmd.Parameters.Add("@" & clsDbSales.FieldNameSaleInTenderTimestampUtc, SqlDbType.DateTime2) _
							.Value = dtSaleInTenderTimestampUtc
					End If
					' The affected-row count is ignored. With no identity read, a normal return
					' means only that the INSERT executed without raising.
					cmd.ExecuteNonQuery()
				End Using

				cn.Close()
			End Using

		Catch Ex As Threading.ThreadAbortException
			' Ignore abort errors
			Throw
		Catch Ex As Exception
			' Same wrapping as the other overload, including the shared "clsDbSales.Insert"
			' prefix, so the message alone does not say which overload failed; the inner
			' exception's stack trace does.
			Throw New ApplicationException("clsDbSales.Insert: Error inserting record to table ""Sales"": " & Ex.Message, Ex)
		End Try

	End Sub

End Class
