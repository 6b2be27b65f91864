' Writes one row into the OrderDetails table with a parameterized INSERT. The five overloads share
' the same SQL text, parameter names and SQL types, a 30-second timeout and the same error
' wrapping. They differ in where the values come from: separate typed arguments, or a
' clsDrOrderDetails row read by column name through the FieldName constants. They also differ in
' who owns the connection: a new connection opened per call from
' modGlobals.Connection.PcsConnectionString, an open connection the caller passes in, or that
' connection together with a transaction. The constants publish each column's name and SQL type.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrderDetails

	' Declare all fields

#Region "Field Definitions"
	''' <summary>
	''' Each FieldName constant equals the bracketed column name in the INSERT text. The
	''' InsertManualKeys overloads use these constants to index the row, so renaming one changes
	''' which row value is read but not which column is written.
	''' </summary>
	Public Const FieldNamefldOrderID As String = "fldOrderID"
	''' <summary>
	''' The FieldType constants mirror the SqlDbType passed in each Parameters.Add call, but the
	''' Insert methods pass literal types rather than these constants, so editing a FieldType
	''' constant alone does not change what is sent.
	''' </summary>
	Public Const FieldTypefldOrderID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldProductCode As String = "fldProductCode"
	Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldOrderDetailsUnitPrice As String = "fldOrderDetailsUnitPrice"
	''' <summary>
	''' Money keeps four fractional digits, so a unit price of 12.5 is stored as 12.5000; values
	''' outside the money range fail at execution and reach the caller wrapped.
	''' </summary>
	Public Const FieldTypefldOrderDetailsUnitPrice As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldOrderDetailsQTYOrdered As String = "fldOrderDetailsQTYOrdered"
	''' <summary>
	''' Quantities and weights also use Money, so a fractional quantity such as 2.25 is kept as
	''' 2.2500 rather than being forced to a whole number.
	''' </summary>
	Public Const FieldTypefldOrderDetailsQTYOrdered As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldOrderDetailsQTYReceived As String = "fldOrderDetailsQTYReceived"
	Public Const FieldTypefldOrderDetailsQTYReceived As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldOrderDetailsItemNote As String = "fldOrderDetailsItemNote"
	Public Const FieldTypefldOrderDetailsItemNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldOrderDetailsQTYWeightOrdered As String = "fldOrderDetailsQTYWeightOrdered"
	Public Const FieldTypefldOrderDetailsQTYWeightOrdered As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldOrderDetailsQTYWeightReceived As String = "fldOrderDetailsQTYWeightReceived"
	Public Const FieldTypefldOrderDetailsQTYWeightReceived As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldOrderDetailsQTY As String = "fldOrderDetailsQTY"
	Public Const FieldTypefldOrderDetailsQTY As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldOrderDetailsItemType As String = "fldOrderDetailsItemType"
	Public Const FieldTypefldOrderDetailsItemType As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldOrderDetailsItemWeightBase As String = "fldOrderDetailsItemWeightBase"
	''' <summary>
	''' Bit columns take the Boolean arguments, with True sent as 1 and False as 0.
	''' </summary>
	Public Const FieldTypefldOrderDetailsItemWeightBase As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldOrderDetailsItemPicked As String = "fldOrderDetailsItemPicked"
	Public Const FieldTypefldOrderDetailsItemPicked As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldOrderDetailsItemTax As String = "fldOrderDetailsItemTax"
	''' <summary>
	''' The tax column is a 32-bit Int, matching the Integer argument of the Insert overloads.
	''' </summary>
	Public Const FieldTypefldOrderDetailsItemTax As SqlDbType = SqlDbType.Int
#End Region

	' Declare public methods

#Region "Methods"
	''' <summary>
	''' Opens its own connection, runs the insert and releases the connection, so it cannot join a
	''' caller's transaction; for that, use the overload taking a SqlTransaction.
	''' </summary>
	Friend Shared Sub Insert(lngfldOrderID As Long, strfldProductCode As String, decfldOrderDetailsUnitPrice As Decimal, decfldOrderDetailsQTYOrdered As Decimal, decfldOrderDetailsQTYReceived As Decimal, strfldOrderDetailsItemNote As String, decfldOrderDetailsQTYWeightOrdered As Decimal, decfldOrderDetailsQTYWeightReceived As Decimal, decfldOrderDetailsQTY As Decimal, strfldOrderDetailsItemType As String, blnfldOrderDetailsItemWeightBase As Boolean, blnfldOrderDetailsItemPicked As Boolean, intfldOrderDetailsItemTax As Integer)
		Try
			' Column list and VALUES placeholders are in the same order, and every placeholder
			' needs a parameter of the same name added below, or the server rejects the statement.
			Const cstrSql As String = "INSERT INTO [OrderDetails] ([fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax]) VALUES (@fldOrderID, @fldProductCode, @fldOrderDetailsUnitPrice, @fldOrderDetailsQTYOrdered, @fldOrderDetailsQTYReceived, @fldOrderDetailsItemNote, @fldOrderDetailsQTYWeightOrdered, @fldOrderDetailsQTYWeightReceived, @fldOrderDetailsQTY, @fldOrderDetailsItemType, @fldOrderDetailsItemWeightBase, @fldOrderDetailsItemPicked, @fldOrderDetailsItemTax)"

			' A new connection is created per call; the Using block guarantees it is disposed even
			' when the insert throws.
			Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnDb.Open()

				Using cmdDb As New SqlCommand(cstrSql, cnDb)
					' A command running longer than 30 seconds is cancelled with a timeout error,
					' which the outer Catch wraps like any other failure.
					cmdDb.CommandTimeout = 30

					' BigInt matches the 64-bit Long order key.
					cmdDb.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
					' VarChar parameters are added without a size, so SqlClient takes the length
					' from the string value; no conversion from Nothing to DBNull is done here.
					cmdDb.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
					cmdDb.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = decfldOrderDetailsUnitPrice
					cmdDb.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYOrdered
					cmdDb.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYReceived
					cmdDb.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = strfldOrderDetailsItemNote
					cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightOrdered
					cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightReceived
					cmdDb.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = decfldOrderDetailsQTY
					cmdDb.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = strfldOrderDetailsItemType
					cmdDb.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = blnfldOrderDetailsItemWeightBase
					cmdDb.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = blnfldOrderDetailsItemPicked
					cmdDb.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = intfldOrderDetailsItemTax
					' The affected-row count returned by ExecuteNonQuery is not checked; key or
					' constraint violations surface as exceptions instead.
					cmdDb.ExecuteNonQuery()
				End Using

				' Reached only after a successful insert; if ExecuteNonQuery throws, this line is
				' skipped and the Using block's disposal closes the connection.
				cnDb.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' Caught first and rethrown unchanged so a thread abort is not turned into an
			' ApplicationException by the general handler below.
			Throw
		Catch ex As Exception
			' Every other failure, including connection, timeout and constraint errors, is wrapped
			' with the table name in the message and the original exception kept as
			' InnerException.
			Throw New ApplicationException("clsDbOrderDetails.Insert: Error inserting record to table ""OrderDetails"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same statement as Insert, but each value is read from drRow by column name, so the row must
	''' expose all thirteen FieldName columns.
	''' </summary>
	Friend Shared Sub InsertManualKeys(drRow As clsDrOrderDetails)
		Try
			Const cstrSql As String = "INSERT INTO [OrderDetails] ([fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax]) VALUES (@fldOrderID, @fldProductCode, @fldOrderDetailsUnitPrice, @fldOrderDetailsQTYOrdered, @fldOrderDetailsQTYReceived, @fldOrderDetailsItemNote, @fldOrderDetailsQTYWeightOrdered, @fldOrderDetailsQTYWeightReceived, @fldOrderDetailsQTY, @fldOrderDetailsItemType, @fldOrderDetailsItemWeightBase, @fldOrderDetailsItemPicked, @fldOrderDetailsItemTax)"

			Using cnDb As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnDb.Open()

				Using cmdDb As New SqlCommand(cstrSql, cnDb)
					cmdDb.CommandTimeout = 30

					' With Option Strict Off the row value is assigned as an Object and converted
					' to the declared SQL type at execution; if the row holds DBNull.Value for a
					' column, that parameter sends SQL NULL.
					cmdDb.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = drRow(FieldNamefldOrderID)
					cmdDb.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
					cmdDb.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsUnitPrice)
					cmdDb.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYOrdered)
					cmdDb.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYReceived)
					cmdDb.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldOrderDetailsItemNote)
					cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYWeightOrdered)
					cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYWeightReceived)
					cmdDb.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTY)
					cmdDb.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = drRow(FieldNamefldOrderDetailsItemType)
					cmdDb.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldOrderDetailsItemWeightBase)
					cmdDb.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = drRow(FieldNamefldOrderDetailsItemPicked)
					cmdDb.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = drRow(FieldNamefldOrderDetailsItemTax)
					cmdDb.ExecuteNonQuery()
				End Using

				cnDb.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message prefix is the same as in Insert, so the InnerException and stack trace
			' are what identify this overload.
			Throw New ApplicationException("clsDbOrderDetails.Insert: Error inserting record to table ""OrderDetails"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Uses the caller's connection, which must already be open; this method neither opens nor
	''' closes it. No transaction is attached, so on a connection with a pending local transaction
	''' SqlClient refuses to run the command and the error arrives wrapped.
	''' </summary>
	Friend Shared Sub Insert(scConnection As SqlConnection, lngfldOrderID As Long, strfldProductCode As String, decfldOrderDetailsUnitPrice As Decimal, decfldOrderDetailsQTYOrdered As Decimal, decfldOrderDetailsQTYReceived As Decimal, strfldOrderDetailsItemNote As String, decfldOrderDetailsQTYWeightOrdered As Decimal, decfldOrderDetailsQTYWeightReceived As Decimal, decfldOrderDetailsQTY As Decimal, strfldOrderDetailsItemType As String, blnfldOrderDetailsItemWeightBase As Boolean, blnfldOrderDetailsItemPicked As Boolean, intfldOrderDetailsItemTax As Integer)
		Try
			Const cstrSql As String = "INSERT INTO [OrderDetails] ([fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax]) VALUES (@fldOrderID, @fldProductCode, @fldOrderDetailsUnitPrice, @fldOrderDetailsQTYOrdered, @fldOrderDetailsQTYReceived, @fldOrderDetailsItemNote, @fldOrderDetailsQTYWeightOrdered, @fldOrderDetailsQTYWeightReceived, @fldOrderDetailsQTY, @fldOrderDetailsItemType, @fldOrderDetailsItemWeightBase, @fldOrderDetailsItemPicked, @fldOrderDetailsItemTax)"

			' Only the command is disposed here; the connection stays open and owned by the caller
			' for further statements.
			Using cmdDb As New SqlCommand(cstrSql, scConnection)
				cmdDb.CommandTimeout = 30

				cmdDb.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
				cmdDb.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				cmdDb.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = decfldOrderDetailsUnitPrice
				cmdDb.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYOrdered
				cmdDb.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYReceived
				cmdDb.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = strfldOrderDetailsItemNote
				cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightOrdered
				cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightReceived
				cmdDb.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = decfldOrderDetailsQTY
				cmdDb.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = strfldOrderDetailsItemType
				cmdDb.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = blnfldOrderDetailsItemWeightBase
				cmdDb.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = blnfldOrderDetailsItemPicked
				cmdDb.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = intfldOrderDetailsItemTax
				' The row count is ignored here as in the other overloads; errors propagate
				' through the Catch blocks below.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOrderDetails.Insert: Error inserting record to table ""OrderDetails"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Combines the caller-owned open connection of the connection overload with reading values
	''' from drRow by column name; the connection is left open afterwards.
	''' </summary>
	Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsDrOrderDetails)
		Try
			Const cstrSql As String = "INSERT INTO [OrderDetails] ([fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax]) VALUES (@fldOrderID, @fldProductCode, @fldOrderDetailsUnitPrice, @fldOrderDetailsQTYOrdered, @fldOrderDetailsQTYReceived, @fldOrderDetailsItemNote, @fldOrderDetailsQTYWeightOrdered, @fldOrderDetailsQTYWeightReceived, @fldOrderDetailsQTY, @fldOrderDetailsItemType, @fldOrderDetailsItemWeightBase, @fldOrderDetailsItemPicked, @fldOrderDetailsItemTax)"

			Using cmdDb As New SqlCommand(cstrSql, scConnection)
				cmdDb.CommandTimeout = 30

				' Values come from the row indexer as in the other InsertManualKeys overload, so a
				' DBNull.Value in the row is written as SQL NULL.
				cmdDb.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = drRow(FieldNamefldOrderID)
				cmdDb.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
				cmdDb.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsUnitPrice)
				cmdDb.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYOrdered)
				cmdDb.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYReceived)
				cmdDb.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldOrderDetailsItemNote)
				cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYWeightOrdered)
				cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTYWeightReceived)
				cmdDb.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = drRow(FieldNamefldOrderDetailsQTY)
				cmdDb.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = drRow(FieldNamefldOrderDetailsItemType)
				cmdDb.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldOrderDetailsItemWeightBase)
				cmdDb.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = drRow(FieldNamefldOrderDetailsItemPicked)
				cmdDb.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = drRow(FieldNamefldOrderDetailsItemTax)
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOrderDetails.Insert: Error inserting record to table ""OrderDetails"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs the insert inside the caller's transaction, so the row becomes permanent only when the
	''' caller commits and disappears if it rolls back. The transaction must belong to scConnection,
	''' and the caller stays responsible for commit, rollback and closing.
	''' </summary>
	Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldOrderID As Long, strfldProductCode As String, decfldOrderDetailsUnitPrice As Decimal, decfldOrderDetailsQTYOrdered As Decimal, decfldOrderDetailsQTYReceived As Decimal, strfldOrderDetailsItemNote As String, decfldOrderDetailsQTYWeightOrdered As Decimal, decfldOrderDetailsQTYWeightReceived As Decimal, decfldOrderDetailsQTY As Decimal, strfldOrderDetailsItemType As String, blnfldOrderDetailsItemWeightBase As Boolean, blnfldOrderDetailsItemPicked As Boolean, intfldOrderDetailsItemTax As Integer)
		Try
			Const cstrSql As String = "INSERT INTO [OrderDetails] ([fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax]) VALUES (@fldOrderID, @fldProductCode, @fldOrderDetailsUnitPrice, @fldOrderDetailsQTYOrdered, @fldOrderDetailsQTYReceived, @fldOrderDetailsItemNote, @fldOrderDetailsQTYWeightOrdered, @fldOrderDetailsQTYWeightReceived, @fldOrderDetailsQTY, @fldOrderDetailsItemType, @fldOrderDetailsItemWeightBase, @fldOrderDetailsItemPicked, @fldOrderDetailsItemTax)"

			' Passing stTransaction to the constructor sets the command's Transaction, which
			' SqlClient requires when the connection has a pending local transaction.
			Using cmdDb As New SqlCommand(cstrSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				cmdDb.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
				cmdDb.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				cmdDb.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = decfldOrderDetailsUnitPrice
				cmdDb.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYOrdered
				cmdDb.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYReceived
				cmdDb.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = strfldOrderDetailsItemNote
				cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightOrdered
				cmdDb.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightReceived
				cmdDb.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = decfldOrderDetailsQTY
				cmdDb.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = strfldOrderDetailsItemType
				cmdDb.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = blnfldOrderDetailsItemWeightBase
				cmdDb.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = blnfldOrderDetailsItemPicked
				cmdDb.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = intfldOrderDetailsItemTax
				' A failure here does not roll back stTransaction; the caller decides what to do
				' with the transaction after catching the wrapped exception.
				cmdDb.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Rethrown as is, matching the other overloads, so only ordinary errors are wrapped.
			Throw
		Catch ex As Exception
			' The wrapped exception keeps the original SqlException as InnerException, so callers
			' can still inspect its error number.
			Throw New ApplicationException("clsDbOrderDetails.Insert: Error inserting record to table ""OrderDetails"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
