' Writes rows into the KillDestination table with parameterized SqlCommand INSERTs, in two
' families. The explicit-key methods (the Insert subs taking an ID, and InsertManualKeys) include
' fldKillDestinationID in the statement. The auto-key methods (InsertAutoKeys and the Insert
' function) leave that column out, then run SELECT @@Identity on the same connection to get the
' generated value, which they either store in the passed row or return. Overloads that take a
' SqlTransaction enlist both commands in it; the others run on the bare connection, which the
' caller must open beforehand and close afterwards in every case. Each method rethrows
' ThreadAbortException untouched and wraps any other error in an ApplicationException naming the
' table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKillDestination

#Region "Field Names"
#End Region


#Region "Insert Methods"

	''' <summary>
	''' Writes one row with the ID supplied by the caller, outside any transaction. Nothing here
	''' opens or closes scConnection, so it must already be open. Nothing is returned, so success is
	''' signalled only by the absence of an exception.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal lngfldKillDestinationID As Int64, _
	 ByVal strfldKillDestinationCode As String, _
	 ByVal strfldKillDestinationName As String, _
	 ByVal strfldKillDestinationAddress As String, _
	 ByVal strfldKillDestinationCity As String, _
	 ByVal strfldKillDestinationState As String, _
	 ByVal strfldKillDestinationPostcode As String, _
	 ByVal strfldKillDestinationTel As String, _
	 ByVal blnfldKillDestinationActive As Boolean, _
	 ByVal strfldKillDestinationFax As String, _
	 ByVal strfldKillDestinationEmail As String, _
	 ByVal strfldKillDestinationWeb As String, _
	 ByVal strfldKillDestinationABN As String, _
	 ByVal strfldKillDestinationContact1 As String, _
	 ByVal strfldKillDestinationContact2 As String _
	  )

		Try


			' The column list and the VALUES list are matched by position, so adding or reordering
			' a column means changing both lists and the parameter block below together. Values
			' travel as parameters, so quotes inside names or addresses need no escaping.
			Dim strInsert As String = "INSERT INTO [KillDestination] " & _
			 "([fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) " & _
			 "VALUES (@fldKillDestinationID, @fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"

			' Using disposes the command even when ExecuteNonQuery throws; the connection passed
			' in is left open for the caller.
			Using scCommand As SqlCommand = New SqlCommand(strInsert, scConnection)

				' The timeout is in seconds; a statement running longer raises a SqlException,
				' which the general catch below wraps.
				scCommand.CommandTimeout = 30

				' Parameters are bound by name, so their order here need not match the SQL, but
				' every @name used in the statement must be added exactly once. BigInt matches the
				' Int64 argument.
				scCommand.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
				' No size is given, so SqlClient takes each VarChar size from the length of the
				' value. A string argument of Nothing leaves Value null, which SqlClient does not
				' send, so the statement fails for a missing parameter; these typed-argument
				' overloads cannot store NULL in a text column.
				scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
				scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
				scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
				scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
				scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
				scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
				scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
				' Bit stores the Boolean as 1 for True and 0 for False.
				scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
				scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
				scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
				scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
				scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
				scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
				scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2

				' The affected-row count returned by ExecuteNonQuery is discarded; a failed INSERT
				' surfaces only as an exception.
				scCommand.ExecuteNonQuery()

			End Using

		Catch pExcept As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so an aborting thread is not disguised as
			' an ApplicationException. This clause must stay ahead of the general one because VB
			' tests Catch clauses from top to bottom.
			Throw
		Catch pExcept As Exception
			' Any other failure, such as a constraint violation or a timeout, becomes an
			' ApplicationException. Its message puts the method and table name in front of the
			' original message, and the original exception is kept as InnerException for callers
			' that need the SqlException details.
			Throw New System.ApplicationException("clsDbKillDestination.Insert: Error inserting record to table ""KillDestination"": " & pExcept.Message, pExcept)
		End Try

	End Sub


#End Region

#Region "InsertAutoKeys Methods"

	''' <summary>
	''' Inserts the values held in drRow, leaves fldKillDestinationID for the database to generate,
	''' then writes the generated ID back into drRow. The two commands run without a transaction, so
	''' a failure in the second one leaves the row inserted but drRow without its new ID.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsDbKillDestination.clsDrKillDestination _
	  )

		Try

			' Leaving the ID column out of both lists is what lets the database assign it. The
			' remaining fourteen columns appear in the same order as in the explicit-ID
			' statements.
			Dim strInsert As String = "INSERT INTO [KillDestination] " & _
			 "([fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) " & _
			 "VALUES (@fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"

			Using scCommand As SqlCommand = New SqlCommand(strInsert, scConnection)

				scCommand.CommandTimeout = 30

				' Values are read from drRow through the FieldName constants, and whatever each
				' cell holds, including DBNull for a NULL column, is passed straight through. The
				' declared VarChar or Bit type governs how SqlClient converts each value.
				scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
				scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationName)
				scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationAddress)
				scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCity)
				scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationState)
				scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationPostcode)
				scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationTel)
				scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDestinationActive)
				scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationFax)
				scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationEmail)
				scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationWeb)
				scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationABN)
				scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact1)
				scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact2)

				' This must complete before the identity query below, since that query reads the
				' value this INSERT generated.
				scCommand.ExecuteNonQuery()

			End Using

			' @@Identity reports the last identity value produced in this connection's session.
			' This query must therefore use the same connection and follow the INSERT directly; on
			' a different connection it would not see this insert.
			Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' ExecuteScalar returns the first column of the first row as an Object. For
				' @@Identity this is a numeric (Decimal) value, not an Int64, and it is stored
				' unconverted, leaving any conversion to drRow's indexer. For example, if the
				' INSERT was assigned ID 42, the ID cell of drRow receives 42 as a Decimal.
				drRow(FieldNamefldKillDestinationID) = scCommand.ExecuteScalar()
			End Using

		Catch pExcept As System.Threading.ThreadAbortException
			Throw
		Catch pExcept As Exception
			' The message names InsertAutoKeys. The wrapped failure may come from either the
			' INSERT or the identity query.
			Throw New System.ApplicationException("clsDbKillDestination.InsertAutoKeys: Error inserting record to table ""KillDestination"": " & pExcept.Message, pExcept)
		End Try

	End Sub


	''' <summary>
	''' Inserts drRow including its own fldKillDestinationID value, for callers that assign IDs
	''' themselves. Nothing is read back, so drRow is left unchanged. Unlike InsertAutoKeys, this
	''' requires the ID cell to already hold a value convertible to BigInt.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsDbKillDestination.clsDrKillDestination _
	  )

		Try

			Dim strInsert As String = "INSERT INTO [KillDestination] " & _
			 "([fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) " & _
			 "VALUES (@fldKillDestinationID, @fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"

			Using scCommand As SqlCommand = New SqlCommand(strInsert, scConnection)

				scCommand.CommandTimeout = 30

				' The key comes from drRow and is bound as BigInt. A DBNull cell sends NULL for
				' the ID column, and the outcome then depends on the table's definition.
				scCommand.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDestinationID)
				scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
				scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationName)
				scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationAddress)
				scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCity)
				scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationState)
				scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationPostcode)
				scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationTel)
				scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDestinationActive)
				scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationFax)
				scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationEmail)
				scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationWeb)
				scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationABN)
				scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact1)
				scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact2)

				scCommand.ExecuteNonQuery()

			End Using

		Catch pExcept As System.Threading.ThreadAbortException
			Throw
		Catch pExcept As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Insert: Error inserting record to table ""KillDestination"": " & pExcept.Message, pExcept)
		End Try

	End Sub


	''' <summary>
	''' Transactional auto-key insert taking separate arguments: it inserts the fourteen non-ID
	''' values and returns the ID the database generated. Both commands join stTransaction, so the
	''' returned ID refers to a row that disappears if the caller later rolls back.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal strfldKillDestinationCode As String, _
	 ByVal strfldKillDestinationName As String, _
	 ByVal strfldKillDestinationAddress As String, _
	 ByVal strfldKillDestinationCity As String, _
	 ByVal strfldKillDestinationState As String, _
	 ByVal strfldKillDestinationPostcode As String, _
	 ByVal strfldKillDestinationTel As String, _
	 ByVal blnfldKillDestinationActive As Boolean, _
	 ByVal strfldKillDestinationFax As String, _
	 ByVal strfldKillDestinationEmail As String, _
	 ByVal strfldKillDestinationWeb As String, _
	 ByVal strfldKillDestinationABN As String, _
	 ByVal strfldKillDestinationContact1 As String, _
	 ByVal strfldKillDestinationContact2 As String _
	 ) As Int64

		Try


			Dim strInsert As String = "INSERT INTO [KillDestination] " & _
			 "([fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) " & _
			 "VALUES (@fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"

			' Passing stTransaction is needed because SqlClient refuses to run a command without
			' it on a connection that has a pending local transaction. stTransaction must belong
			' to scConnection.
			Using scCommand As SqlCommand = New SqlCommand(strInsert, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
				scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
				scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
				scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
				scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
				scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
				scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
				scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
				scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
				scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
				scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
				scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
				scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
				scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2

				scCommand.ExecuteNonQuery()

			End Using

			' This runs in the same transaction and session as the INSERT, so @@Identity reflects
			' that INSERT even before commit.
			Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' Assigning to the function name sets the return value. CLng converts the numeric
				' result to Int64, so a returned 42 becomes 42L. If no identity value exists,
				' ExecuteScalar yields DBNull and CLng throws InvalidCastException, which is
				' wrapped like any other failure.
				Insert = CLng(scCommand.ExecuteScalar)
			End Using

		Catch pExcept As System.Threading.ThreadAbortException
			' Aborts pass through unwrapped. Nothing in this method commits or rolls back, so
			' after any error the caller still owns stTransaction and decides its fate.
			Throw
		Catch pExcept As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Insert: Error inserting record to table ""KillDestination"": " & pExcept.Message, pExcept)
		End Try

	End Function

	''' <summary>
	''' Transactional counterpart of the first Insert: it writes a caller-supplied ID plus all other
	''' columns within stTransaction and returns nothing. The row becomes permanent only when the
	''' caller commits.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal lngfldKillDestinationID As Int64, _
	 ByVal strfldKillDestinationCode As String, _
	 ByVal strfldKillDestinationName As String, _
	 ByVal strfldKillDestinationAddress As String, _
	 ByVal strfldKillDestinationCity As String, _
	 ByVal strfldKillDestinationState As String, _
	 ByVal strfldKillDestinationPostcode As String, _
	 ByVal strfldKillDestinationTel As String, _
	 ByVal blnfldKillDestinationActive As Boolean, _
	 ByVal strfldKillDestinationFax As String, _
	 ByVal strfldKillDestinationEmail As String, _
	 ByVal strfldKillDestinationWeb As String, _
	 ByVal strfldKillDestinationABN As String, _
	 ByVal strfldKillDestinationContact1 As String, _
	 ByVal strfldKillDestinationContact2 As String _
	  )

		Try


			Dim strInsert As String = "INSERT INTO [KillDestination] " & _
			 "([fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) " & _
			 "VALUES (@fldKillDestinationID, @fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"

			Using scCommand As SqlCommand = New SqlCommand(strInsert, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				' Unlike the Insert function, this overload binds the key from the argument, so no
				' identity query follows the statement.
				scCommand.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
				scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
				scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
				scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
				scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
				scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
				scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
				scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
				scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
				scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
				scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
				scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
				scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
				scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
				scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2

				scCommand.ExecuteNonQuery()

			End Using

		Catch pExcept As System.Threading.ThreadAbortException
			Throw
		Catch pExcept As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Insert: Error inserting record to table ""KillDestination"": " & pExcept.Message, pExcept)
		End Try

	End Sub

	''' <summary>
	''' Transactional counterpart of InsertAutoKeys: the INSERT and the identity read share
	''' stTransaction. If the caller later rolls back, drRow keeps an ID that no longer exists in
	''' the table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsDbKillDestination.clsDrKillDestination _
	 )

		Try

			Dim strInsert As String = "INSERT INTO [KillDestination] " & _
			 "([fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) " & _
			 "VALUES (@fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"

			Using scCommand As SqlCommand = New SqlCommand(strInsert, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
				scCommand.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationName)
				scCommand.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationAddress)
				scCommand.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCity)
				scCommand.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationState)
				scCommand.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationPostcode)
				scCommand.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationTel)
				scCommand.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDestinationActive)
				scCommand.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationFax)
				scCommand.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationEmail)
				scCommand.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationWeb)
				scCommand.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationABN)
				scCommand.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact1)
				scCommand.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact2)

				scCommand.ExecuteNonQuery()

			End Using

			Using scCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The untyped identity value is stored into drRow directly, as in the
				' non-transactional variant. The ID cell is therefore set only after both commands
				' have succeeded; if either throws, the cell keeps its previous value.
				drRow(FieldNamefldKillDestinationID) = scCommand.ExecuteScalar
			End Using

		Catch pExcept As System.Threading.ThreadAbortException
			Throw
		Catch pExcept As Exception
			' Nothing here rolls back. After this exception stTransaction is still open, and it
			' still contains the inserted row if only the identity query failed.
			Throw New System.ApplicationException("clsDbKillDestination.InsertAutoKeys: Error inserting record to table ""KillDestination"": " & pExcept.Message, pExcept)
		End Try

	End Sub


#End Region

End Class
