' Inserts one HideCompany row from a clsDrHideCompany into SQL Server, using a connection and
' transaction that the caller supplies and owns. InsertAutoKeys leaves the ID out so the database
' assigns it, then reads that ID back with SELECT @@Identity and writes it into the row object for
' the caller. InsertManualKeys sends the row's own ID as a BigInt and leaves the row unchanged.
' Both build a fixed parameterised INSERT, bind each value from the row by its field-name
' constant, and run it with a 30-second timeout. Neither commits nor rolls back. Any failure other
' than a thread abort is rethrown as an ApplicationException that carries the method name, the
' table and the original exception, leaving the transaction's outcome to the caller.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

  '================================================================================
  ' Public variables
  '================================================================================

  '================================================================================
  ' Insert Method (database generated key)
  '================================================================================
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrHideCompany)
		' The Try covers both the insert and the identity read, so a failure in either surfaces as
		' the same wrapped ApplicationException. Nothing here rolls back, so after a failed
		' identity read the inserted row stays pending in the caller's transaction until the
		' caller commits or rolls it back.
		Try
			' The column list and the VALUES list are matched by position, while the placeholders
			' are matched to parameters by name. Adding or removing a field therefore means
			' editing both lists in the same slot and adding or removing the matching
			' Parameters.Add. The ID column is left out so the database assigns it. Band 1 and
			' band 10 carry only Min and Price, and bands 2 to 9 carry Min, Max and Price, so 14
			' detail columns plus 2 + 8 × 3 + 2 weight columns give the 42 columns and 42
			' parameters used here.
			Dim strSQL As String = "INSERT INTO [HideCompany] ([fldHideCompanyCode], " + _
																													"[fldHideCompanyName], " + _
																													"[fldHideCompanyAddress], " + _
																													"[fldHideCompanyCity], " + _
																													"[fldHideCompanyState], " + _
																													"[fldHideCompanyPostcode], " + _
																													"[fldHideCompanyTel], " + _
																													"[fldHideCompanyFax], " + _
																													"[fldHideCompanyEmail], " + _
																													"[fldHideCompanyWeb], " + _
																													"[fldHideCompanyABN], " + _
																													"[fldHideCompanyContact1], " + _
																													"[fldHideCompanyContact2], " + _
																													"[fldHideCompanyActive], " + _
																													"[fldHideCompanyWeight1Min], " + _
																													"[fldHideCompanyWeight1Price], " + _
																													"[fldHideCompanyWeight2Min], " + _
																													"[fldHideCompanyWeight2Max], " + _
																													"[fldHideCompanyWeight2Price], " + _
																													"[fldHideCompanyWeight3Min], " + _
																													"[fldHideCompanyWeight3Max], " + _
																													"[fldHideCompanyWeight3Price], " + _
																													"[fldHideCompanyWeight4Min], " + _
																													"[fldHideCompanyWeight4Max], " + _
																													"[fldHideCompanyWeight4Price], " + _
																													"[fldHideCompanyWeight5Min], " + _
																													"[fldHideCompanyWeight5Max], " + _
																													"[fldHideCompanyWeight5Price], " + _
																													"[fldHideCompanyWeight6Min], " + _
																													"[fldHideCompanyWeight6Max], " + _
																													"[fldHideCompanyWeight6Price], " + _
																													"[fldHideCompanyWeight7Min], " + _
																													"[fldHideCompanyWeight7Max], " + _
																													"[fldHideCompanyWeight7Price], " + _
																													"[fldHideCompanyWeight8Min], " + _
																													"[fldHideCompanyWeight8Max], " + _
																													"[fldHideCompanyWeight8Price], " + _
																													"[fldHideCompanyWeight9Min], " + _
																													"[fldHideCompanyWeight9Max], " + _
																													"[fldHideCompanyWeight9Price], " + _
																													"[fldHideCompanyWeight10Min], " + _
																													"[fldHideCompanyWeight10Price]"+ _
																													") VALUES (" + _
																													"@fldHideCompanyCode, " + _
																													"@fldHideCompanyName, " + _
																													"@fldHideCompanyAddress, " + _
																													"@fldHideCompanyCity, " + _
																													"@fldHideCompanyState, " + _
																													"@fldHideCompanyPostcode, " + _
																													"@fldHideCompanyTel, " + _
																													"@fldHideCompanyFax, " + _
																													"@fldHideCompanyEmail, " + _
																													"@fldHideCompanyWeb, " + _
																													"@fldHideCompanyABN, " + _
																													"@fldHideCompanyContact1, " + _
																													"@fldHideCompanyContact2, " + _
																													"@fldHideCompanyActive, " + _
																													"@fldHideCompanyWeight1Min, " + _
																													"@fldHideCompanyWeight1Price, " + _
																													"@fldHideCompanyWeight2Min, " + _
																													"@fldHideCompanyWeight2Max, " + _
																													"@fldHideCompanyWeight2Price, " + _
																													"@fldHideCompanyWeight3Min, " + _
																													"@fldHideCompanyWeight3Max, " + _
																													"@fldHideCompanyWeight3Price, " + _
																													"@fldHideCompanyWeight4Min, " + _
																													"@fldHideCompanyWeight4Max, " + _
																													"@fldHideCompanyWeight4Price, " + _
																													"@fldHideCompanyWeight5Min, " + _
																													"@fldHideCompanyWeight5Max, " + _
																													"@fldHideCompanyWeight5Price, " + _
																													"@fldHideCompanyWeight6Min, " + _
																													"@fldHideCompanyWeight6Max, " + _
																													"@fldHideCompanyWeight6Price, " + _
																													"@fldHideCompanyWeight7Min, " + _
																													"@fldHideCompanyWeight7Max, " + _
																													"@fldHideCompanyWeight7Price, " + _
																													"@fldHideCompanyWeight8Min, " + _
																													"@fldHideCompanyWeight8Max, " + _
																													"@fldHideCompanyWeight8Price, " + _
																													"@fldHideCompanyWeight9Min, " + _
																													"@fldHideCompanyWeight9Max, " + _
																													"@fldHideCompanyWeight9Price, " + _
																													"@fldHideCompanyWeight10Min, " + _
																													"@fldHideCompanyWeight10Price" + _
																													")"
			' The transaction must be passed to the command, because when a local transaction is
			' open on the connection, SqlClient throws InvalidOperationException for any command
			' that does not carry it. Using disposes the command but leaves the connection open,
			' since the caller owns it.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' After thirty seconds SqlClient abandons the statement with a timeout
				' SqlException, which the Catch below wraps like any other error.
				cmdToExecute.CommandTimeout = 30
				' The parameters are added without a size, so SqlClient sizes each VarChar from
				' the value it is given rather than from the column definition. A column meant to
				' be NULL must hold DBNull.Value in the row, because SqlClient treats a parameter
				' whose Value is Nothing as not supplied, and the statement then fails.
				cmdToExecute.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
				cmdToExecute.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
				cmdToExecute.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
				cmdToExecute.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
				cmdToExecute.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
				cmdToExecute.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
				cmdToExecute.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
				cmdToExecute.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
				cmdToExecute.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
				cmdToExecute.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
				cmdToExecute.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
				cmdToExecute.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
				' Bit sends True as 1 and False as 0. The row value must convert to Boolean, or
				' SqlClient throws when the command executes.
				cmdToExecute.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
				' Money holds at most four decimal places, and values beyond roughly ±922 trillion
				' cannot be sent as Money. Weight band 1 has no Max parameter, matching its column
				' list.
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
				' Bands 2 to 9 each bind Min, Max and Price. Because binding is by name, the order
				' here only mirrors the SQL text for readability.
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
				' Band 10, like band 1, binds only Min and Price.
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
				' The affected-row count returned here is discarded. A constraint violation or a
				' type conversion error raises an exception here instead, and the identity read
				' below is then never reached.
				cmdToExecute.ExecuteNonQuery()
			End Using

			' Get the last sequential value.
			Using dbCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				' Uses the same 30-second limit as the insert.
				dbCommand.CommandTimeout = 30
				' @@Identity is session-wide, so it must run on the same connection and
				' transaction straight after the insert to see the value just generated. It also
				' reflects identities created by any trigger the insert fires, in which case the
				' trigger's value is the one returned. SQL Server types it as numeric, so
				' ExecuteScalar returns a Decimal, or DBNull if no identity was generated in the
				' session, and that object is stored in the row's ID field. For example, if the
				' last key was 1056 and the identity steps by 1, the row's ID becomes 1057.
				drRow(FieldNamefldHideCompanyID) = dbCommand.ExecuteScalar
			End Using

		Catch ex As Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged before the general handler can wrap it,
			' so code further up sees the abort itself rather than an ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure, including a SqlException from the insert or the identity read,
			' becomes an ApplicationException. Its message starts with this method's name and the
			' table, followed by the original message. The original exception is kept as
			' InnerException, so callers that need the SQL error number must look there.
			Throw New ApplicationException("clsDbHideCompany.InsertAutoKeys: Error inserting record to table ""HideCompany"": " + ex.Message, ex)
		End Try
	End Sub

  '================================================================================
  ' Insert Method (supplied key)
  '================================================================================
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrHideCompany)
		' Unlike InsertAutoKeys, this method reads no identity back: the key already in drRow is
		' the one inserted, and the row object is not changed.
		Try
			' This is the same statement as in InsertAutoKeys with fldHideCompanyID added first to
			' both lists, giving 43 columns and 43 parameters, so the two methods' lists must be
			' kept in step when fields change. If fldHideCompanyID is an identity column, as the
			' @@Identity read above implies, SQL Server rejects an explicit value unless
			' IDENTITY_INSERT is ON for this table in the session, and this method does not turn
			' it on.
			Dim strSQL As String = "INSERT INTO [HideCompany] ([fldHideCompanyID], " + _
																													"[fldHideCompanyCode], " + _
																													"[fldHideCompanyName], " + _
																													"[fldHideCompanyAddress], " + _
																													"[fldHideCompanyCity], " + _
																													"[fldHideCompanyState], " + _
																													"[fldHideCompanyPostcode], " + _
																													"[fldHideCompanyTel], " + _
																													"[fldHideCompanyFax], " + _
																													"[fldHideCompanyEmail], " + _
																													"[fldHideCompanyWeb], " + _
																													"[fldHideCompanyABN], " + _
																													"[fldHideCompanyContact1], " + _
																													"[fldHideCompanyContact2], " + _
																													"[fldHideCompanyActive], " + _
																													"[fldHideCompanyWeight1Min], " + _
																													"[fldHideCompanyWeight1Price], " + _
																													"[fldHideCompanyWeight2Min], " + _
																													"[fldHideCompanyWeight2Max], " + _
																													"[fldHideCompanyWeight2Price], " + _
																													"[fldHideCompanyWeight3Min], " + _
																													"[fldHideCompanyWeight3Max], " + _
																													"[fldHideCompanyWeight3Price], " + _
																													"[fldHideCompanyWeight4Min], " + _
																													"[fldHideCompanyWeight4Max], " + _
																													"[fldHideCompanyWeight4Price], " + _
																													"[fldHideCompanyWeight5Min], " + _
																													"[fldHideCompanyWeight5Max], " + _
																													"[fldHideCompanyWeight5Price], " + _
																													"[fldHideCompanyWeight6Min], " + _
																													"[fldHideCompanyWeight6Max], " + _
																													"[fldHideCompanyWeight6Price], " + _
																													"[fldHideCompanyWeight7Min], " + _
																													"[fldHideCompanyWeight7Max], " + _
																													"[fldHideCompanyWeight7Price], " + _
																													"[fldHideCompanyWeight8Min], " + _
																													"[fldHideCompanyWeight8Max], " + _
																													"[fldHideCompanyWeight8Price], " + _
																													"[fldHideCompanyWeight9Min], " + _
																													"[fldHideCompanyWeight9Max], " + _
																													"[fldHideCompanyWeight9Price], " + _
																													"[fldHideCompanyWeight10Min], " + _
																													"[fldHideCompanyWeight10Price]"+ _
																													") VALUES (" + _
																													"@fldHideCompanyID, " + _
																													"@fldHideCompanyCode, " + _
																													"@fldHideCompanyName, " + _
																													"@fldHideCompanyAddress, " + _
																													"@fldHideCompanyCity, " + _
																													"@fldHideCompanyState, " + _
																													"@fldHideCompanyPostcode, " + _
																													"@fldHideCompanyTel, " + _
																													"@fldHideCompanyFax, " + _
																													"@fldHideCompanyEmail, " + _
																													"@fldHideCompanyWeb, " + _
																													"@fldHideCompanyABN, " + _
																													"@fldHideCompanyContact1, " + _
																													"@fldHideCompanyContact2, " + _
																													"@fldHideCompanyActive, " + _
																													"@fldHideCompanyWeight1Min, " + _
																													"@fldHideCompanyWeight1Price, " + _
																													"@fldHideCompanyWeight2Min, " + _
																													"@fldHideCompanyWeight2Max, " + _
																													"@fldHideCompanyWeight2Price, " + _
																													"@fldHideCompanyWeight3Min, " + _
																													"@fldHideCompanyWeight3Max, " + _
																													"@fldHideCompanyWeight3Price, " + _
																													"@fldHideCompanyWeight4Min, " + _
																													"@fldHideCompanyWeight4Max, " + _
																													"@fldHideCompanyWeight4Price, " + _
																													"@fldHideCompanyWeight5Min, " + _
																													"@fldHideCompanyWeight5Max, " + _
																													"@fldHideCompanyWeight5Price, " + _
																													"@fldHideCompanyWeight6Min, " + _
																													"@fldHideCompanyWeight6Max, " + _
																													"@fldHideCompanyWeight6Price, " + _
																													"@fldHideCompanyWeight7Min, " + _
																													"@fldHideCompanyWeight7Max, " + _
																													"@fldHideCompanyWeight7Price, " + _
																													"@fldHideCompanyWeight8Min, " + _
																													"@fldHideCompanyWeight8Max, " + _
																													"@fldHideCompanyWeight8Price, " + _
																													"@fldHideCompanyWeight9Min, " + _
																													"@fldHideCompanyWeight9Max, " + _
																													"@fldHideCompanyWeight9Price, " + _
																													"@fldHideCompanyWeight10Min, " + _
																													"@fldHideCompanyWeight10Price" + _
																													")"
			' Runs in the caller's transaction, with the same 30-second timeout and the same
			' command disposal as the other insert.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' BigInt sends the key as a 64-bit integer, so the row's ID must convert to Int64.
				' If the column carries a unique or primary key constraint, a key already present
				' in the table fails and surfaces as the wrapped error below.
				cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
				' The text fields follow the ID in the same order and with the same unsized
				' VarChar binding as in InsertAutoKeys, so NULLs must be held as DBNull.Value, not
				' Nothing.
				cmdToExecute.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCode)
				cmdToExecute.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyName)
				cmdToExecute.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyAddress)
				cmdToExecute.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyCity)
				cmdToExecute.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyState)
				cmdToExecute.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyPostcode)
				cmdToExecute.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyTel)
				cmdToExecute.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyFax)
				cmdToExecute.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyEmail)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyWeb)
				cmdToExecute.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyABN)
				cmdToExecute.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact1)
				cmdToExecute.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldHideCompanyContact2)
				' Bit binding works as in InsertAutoKeys, so the row value must convert to
				' Boolean.
				cmdToExecute.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = drRow(FieldNamefldHideCompanyActive)
				' The weight bands bind as in InsertAutoKeys: band 1 and band 10 with Min and
				' Price only, and bands 2 to 9 with Min, Max and Price, all as Money with at most
				' four decimal places.
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight1Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight2Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight3Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight4Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight5Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight6Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight7Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight8Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Max)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight9Price)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Min)
				cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = drRow(FieldNamefldHideCompanyWeight10Price)
				' Runs a single statement. The returned affected-row count is discarded, and the
				' transaction is left for the caller to commit.
				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			' The abort is passed through unwrapped, as in InsertAutoKeys.
			Throw
		Catch ex As Exception
			' The message prefix here is clsDbHideCompany.Insert rather than this method's full
			' name, so log searches for failures from this method should match that text. The
			' original exception remains the InnerException.
			Throw New ApplicationException("clsDbHideCompany.Insert: Error inserting record to table ""HideCompany"": " + ex.Message, ex)
		End Try
	End Sub

End Class
