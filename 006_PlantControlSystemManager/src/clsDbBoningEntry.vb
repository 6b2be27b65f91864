Partial Friend NotInheritable Class clsDbBoningEntry

#Region " Class Constants "
'   *** WARNING *** WARNING *** WARNING *** WARNING *** WARNING *** WARNING *** WARNING ***
'   The following code is automatically generated. Do not alter the following code.  
'   Any modifications should be made inside their respective # Region regions.

#Region " Database Field Names and Types "
	''' <summary>The table field name "fldBoningEntryID".</summary>
	Public Const FieldNamefldBoningEntryID As String = "fldBoningEntryID"
	''' <summary>The SQL Server data type (<see cref="SqlDbType"/>) for table <see cref="clsDbBoningEntry"/> field <see cref="FieldNamefldBoningEntryID"/> (<see cref="SqlDbType.BigInt"/>).</summary>
	''' <remarks>This member is not generated if the field size is zero.  The size of a text or ntext field is set in the DBML file.</remarks>
	Public Const FieldTypefldBoningEntryID As SqlDbType = SqlDbType.BigInt

	''' <summary>The table field name "fldBoningEntryDate".</summary>
	Public Const FieldNamefldBoningEntryDate As String = "fldBoningEntryDate"
	''' <summary>The SQL Server data type (<see cref="SqlDbType"/>) for table <see cref="clsDbBoningEntry"/> field <see cref="FieldNamefldBoningEntryDate"/> (<see cref="SqlDbType.DateTime"/>).</summary>
	''' <remarks>This member is not generated if the field size is zero.  The size of a text or ntext field is set in the DBML file.</remarks>
	Public Const FieldTypefldBoningEntryDate As SqlDbType = SqlDbType.DateTime

	''' <summary>The table field name "fldOperatorCode".</summary>
	Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
	''' <summary>The SQL Server data type (<see cref="SqlDbType"/>) for table <see cref="clsDbBoningEntry"/> field <see cref="FieldNamefldOperatorCode"/> (<see cref="SqlDbType.SmallInt"/>).</summary>
	''' <remarks>This member is not generated if the field size is zero.  The size of a text or ntext field is set in the DBML file.</remarks>
	Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

	''' <summary>The table field name "fldBoningEntryWeight".</summary>
	Public Const FieldNamefldBoningEntryWeight As String = "fldBoningEntryWeight"
	''' <summary>The SQL Server data type (<see cref="SqlDbType"/>) for table <see cref="clsDbBoningEntry"/> field <see cref="FieldNamefldBoningEntryWeight"/> (<see cref="SqlDbType.Money"/>).</summary>
	''' <remarks>This member is not generated if the field size is zero.  The size of a text or ntext field is set in the DBML file.</remarks>
	Public Const FieldTypefldBoningEntryWeight As SqlDbType = SqlDbType.Money

	''' <summary>The table field name "fldBoningEntryBodyNumber".</summary>
	Public Const FieldNamefldBoningEntryBodyNumber As String = "fldBoningEntryBodyNumber"
	''' <summary>The SQL Server data type (<see cref="SqlDbType"/>) for table <see cref="clsDbBoningEntry"/> field <see cref="FieldNamefldBoningEntryBodyNumber"/> (<see cref="SqlDbType.VarChar"/>).</summary>
	''' <remarks>This member is not generated if the field size is zero.  The size of a text or ntext field is set in the DBML file.</remarks>
	Public Const FieldTypefldBoningEntryBodyNumber As SqlDbType = SqlDbType.VarChar

	''' <summary>The table field name "fldBoningEntryStatusID".</summary>
	Public Const FieldNamefldBoningEntryStatusID As String = "fldBoningEntryStatusID"
	''' <summary>The SQL Server data type (<see cref="SqlDbType"/>) for table <see cref="clsDbBoningEntry"/> field <see cref="FieldNamefldBoningEntryStatusID"/> (<see cref="SqlDbType.BigInt"/>).</summary>
	''' <remarks>This member is not generated if the field size is zero.  The size of a text or ntext field is set in the DBML file.</remarks>
	Public Const FieldTypefldBoningEntryStatusID As SqlDbType = SqlDbType.BigInt

	''' <summary>The table field name "fldBoningEntrySize".</summary>
	Public Const FieldNamefldBoningEntrySize As String = "fldBoningEntrySize"
	''' <summary>The SQL Server data type (<see cref="SqlDbType"/>) for table <see cref="clsDbBoningEntry"/> field <see cref="FieldNamefldBoningEntrySize"/> (<see cref="SqlDbType.Money"/>).</summary>
	''' <remarks>This member is not generated if the field size is zero.  The size of a text or ntext field is set in the DBML file.</remarks>
	Public Const FieldTypefldBoningEntrySize As SqlDbType = SqlDbType.Money

#End Region	' Database Field Names and Types

#End Region	' Class Constants

#Region " Insert "

	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="dtfldBoningEntryDate">.</param>
	''' <param name="shtfldOperatorCode">.</param>
	''' <param name="decfldBoningEntryWeight">.</param>
	''' <param name="strfldBoningEntryBodyNumber">.</param>
	''' <param name="lngfldBoningEntryStatusID">.</param>
	''' <param name="decfldBoningEntrySize">.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="dtfldBoningEntryDate"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="shtfldOperatorCode"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="decfldBoningEntryWeight"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	''' <returns>The primary key field fldBoningEntryID of type System.Int64.</returns>
	Friend Shared Function Insert(ByVal dtfldBoningEntryDate As Date, _
				ByVal shtfldOperatorCode As Int16, _
				ByVal decfldBoningEntryWeight As Decimal, _
				ByVal strfldBoningEntryBodyNumber As String, _
				ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
				ByVal decfldBoningEntrySize As Nullable(Of Decimal) _
				) As Int64

		Try
			' The key column is left out so the server generates it. Parameters are bound by name,
			' so the order of the VALUES list only has to match the column list.
			Dim strSql As String = "INSERT INTO [BoningEntry] ([fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize)"

			' Each call opens its own connection, and Using closes it on exit even after an
			' exception, so this insert never joins a caller's transaction.
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open the connection for execution
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					' Thirty seconds per command. The identity query sets its own timeout.
					scCommand.CommandTimeout = 30

					' SQL datetime cannot hold years before 1753, so an unset Date (year 1) fails
					' the insert. Times are rounded to steps of about 3 ms; for example,
					' 10:00:00.005 is stored as 10:00:00.007.
					scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					' Money keeps four decimal places, so a weight is stored to at most 0.0001.
					' Size below uses the same type.
					scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
					' Only Nothing becomes NULL; an empty string is sent as an empty varchar. The
					' parameter has no Size, so it is sized from the value and the column's own
					' length applies on the server.
					If strfldBoningEntryBodyNumber Is Nothing Then
						scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
					End If
					' A Nullable without a value becomes DBNull. When it has a value, boxing it
					' for Value yields the plain Int64.
					If Not lngfldBoningEntryStatusID.HasValue Then
						scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
					End If
					If Not decfldBoningEntrySize.HasValue Then
						scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
					End If

					' The affected-row count is not checked; a failed insert shows up only as an
					' exception.
					scCommand.ExecuteNonQuery()
				End Using

				' Retrieve the auto assigned key(s)
				Using scCommandIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					' @@Identity is scoped to the session, so it must run on this same open
					' connection, after the insert and before Close, or it will not see the key
					' just generated. Inserts made on other connections do not change it. Any
					' later identity insert in this session, in any scope, does change it.
					scCommandIdentity.CommandTimeout = 30

					' ExecuteScalar returns the @@Identity value as a Decimal, hence the CLng. If
					' no identity value has been generated in this session the result is DBNull
					' and CLng throws, which the handler below reports as an ApplicationException.
					Insert = CLng(scCommandIdentity.ExecuteScalar())
				End Using

				' Close the connection
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unwrapped so an aborting thread is not reported as
			' an insert error. This Catch must stay before the general one, because the first
			' matching Catch wins.
			Throw

		Catch exc As Exception
			' Every other failure, including SQL errors such as a duplicate key, reaches the
			' caller as ApplicationException. The original exception is kept as InnerException,
			' which is where a SqlException can be found.
			Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Function


	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="lngfldBoningEntryID">.</param>
	''' <param name="dtfldBoningEntryDate">.</param>
	''' <param name="shtfldOperatorCode">.</param>
	''' <param name="decfldBoningEntryWeight">.</param>
	''' <param name="strfldBoningEntryBodyNumber">.</param>
	''' <param name="lngfldBoningEntryStatusID">.</param>
	''' <param name="decfldBoningEntrySize">.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="lngfldBoningEntryID"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="dtfldBoningEntryDate"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="shtfldOperatorCode"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="decfldBoningEntryWeight"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	Friend Shared Sub Insert(ByVal lngfldBoningEntryID As Int64, _
				ByVal dtfldBoningEntryDate As Date, _
				ByVal shtfldOperatorCode As Int16, _
				ByVal decfldBoningEntryWeight As Decimal, _
				ByVal strfldBoningEntryBodyNumber As String, _
				ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
				ByVal decfldBoningEntrySize As Nullable(Of Decimal) _
				)

		Try
			' The key column is included, so the caller must supply a value that is not already in
			' BoningEntry.
			Dim strSql As String = "SET IDENTITY_INSERT [BoningEntry] ON; INSERT INTO [BoningEntry] ([fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryID, @fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize); SET IDENTITY_INSERT [BoningEntry] OFF"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open the connection for execution
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' A key that is already present fails as a SQL error and comes back as
					' ApplicationException.
					scCommand.Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
					scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
					If strfldBoningEntryBodyNumber Is Nothing Then
						scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
					End If
					If Not lngfldBoningEntryStatusID.HasValue Then
						scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
					End If
					If Not decfldBoningEntrySize.HasValue Then
						scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
					End If

					' The row count is not read, and no key is read back because the caller
					' supplied it.
					scCommand.ExecuteNonQuery()
				End Using

				' Close the connection
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Sub


	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="drBoningEntry">A datarow from the table clsDrBoningEntry.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="drBoningEntry"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbBoningEntry.clsDrBoningEntry)
		' The key column of drRow is ignored on the way in and overwritten with the generated
		' value afterwards, so this call modifies the row.
		Try
			Dim strSql As String = "INSERT INTO [BoningEntry] ([fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize)"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open the connection for execution
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Row values are sent as stored, and a DBNull in the row becomes SQL NULL, so
					' no Nothing checks are needed. A row passed as Nothing fails at the first
					' read and also surfaces as ApplicationException.
					scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBoningEntryDate)
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntryWeight)
					' An empty string in the row stays an empty varchar; only DBNull becomes NULL.
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryBodyNumber)
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntrySize)

					' If this command throws, the identity query never runs and the row's key is
					' left unchanged.
					scCommand.ExecuteNonQuery()
				End Using

				' Retrieve the auto assigned key(s)
				Using scCommandIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommandIdentity.CommandTimeout = 30

					' This stores the scalar without CLng, so a DBNull result is written into the
					' key column as is rather than raising an error.
					drRow(FieldNamefldBoningEntryID) = scCommandIdentity.ExecuteScalar()
				End Using

				' Close the connection
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.InsertAutoKeys: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Sub


	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="drBoningEntry"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbBoningEntry.clsDrBoningEntry)
		' Every value, including the key, comes from drRow, and the row is not changed.
		Try
			Dim strSql As String = "SET IDENTITY_INSERT [BoningEntry] ON; INSERT INTO [BoningEntry] ([fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryID, @fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize); SET IDENTITY_INSERT [BoningEntry] OFF"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Open the connection for execution
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' The key is read from the row, so it must be set before the call. A DBNull
					' key is sent as NULL, which a primary key column rejects.
					scCommand.Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryID)
					scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBoningEntryDate)
					scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntryWeight)
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryBodyNumber)
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntrySize)

					scCommand.ExecuteNonQuery()
				End Using

				' Close the connection
				scConnection.Close()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Sub

#End Region

#Region " Insert with SqlConnection "

	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="scConnection">The SqlConnection object used to perform the database operation.</param>
	''' <param name="dtfldBoningEntryDate">.</param>
	''' <param name="shtfldOperatorCode">.</param>
	''' <param name="decfldBoningEntryWeight">.</param>
	''' <param name="strfldBoningEntryBodyNumber">.</param>
	''' <param name="lngfldBoningEntryStatusID">.</param>
	''' <param name="decfldBoningEntrySize">.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="scConnection"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="dtfldBoningEntryDate"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="shtfldOperatorCode"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="decfldBoningEntryWeight"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	''' <returns>The primary key field fldBoningEntryID of type System.Int64.</returns>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
				ByVal dtfldBoningEntryDate As Date, _
				ByVal shtfldOperatorCode As Int16, _
				ByVal decfldBoningEntryWeight As Decimal, _
				ByVal strfldBoningEntryBodyNumber As String, _
				ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
				ByVal decfldBoningEntrySize As Nullable(Of Decimal) _
				) As Int64

		Try
			Dim strSql As String = "INSERT INTO [BoningEntry] ([fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize)"

			' The caller owns scConnection: it must already be open, and it is neither opened nor
			' closed here. If it has a pending transaction, use the transaction overload, since a
			' command without its Transaction set is refused on such a connection.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
				If strfldBoningEntryBodyNumber Is Nothing Then
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
				End If
				If Not lngfldBoningEntryStatusID.HasValue Then
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
				End If
				If Not decfldBoningEntrySize.HasValue Then
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
				End If

				' On failure the exception leaves before the identity query, so a stale @@Identity
				' from an earlier insert on this connection is never returned.
				scCommand.ExecuteNonQuery()
			End Using

			' Retrieve the auto assigned key(s)
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30

				' Same rule as the other Function overloads: a DBNull identity makes CLng throw,
				' and the error is wrapped below.
				Insert = CLng(scCommand.ExecuteScalar())
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Function


	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="scConnection">The SqlConnection object used to perform the database operation.</param>
	''' <param name="lngfldBoningEntryID">.</param>
	''' <param name="dtfldBoningEntryDate">.</param>
	''' <param name="shtfldOperatorCode">.</param>
	''' <param name="decfldBoningEntryWeight">.</param>
	''' <param name="strfldBoningEntryBodyNumber">.</param>
	''' <param name="lngfldBoningEntryStatusID">.</param>
	''' <param name="decfldBoningEntrySize">.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="scConnection"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="lngfldBoningEntryID"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="dtfldBoningEntryDate"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="shtfldOperatorCode"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="decfldBoningEntryWeight"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
				ByVal lngfldBoningEntryID As Int64, _
				ByVal dtfldBoningEntryDate As Date, _
				ByVal shtfldOperatorCode As Int16, _
				ByVal decfldBoningEntryWeight As Decimal, _
				ByVal strfldBoningEntryBodyNumber As String, _
				ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
				ByVal decfldBoningEntrySize As Nullable(Of Decimal) _
				)

		Try
			Dim strSql As String = "INSERT INTO [BoningEntry] ([fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryID, @fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize)"

			' Same connection rules as the overload above. If fldBoningEntryID is an identity
			' column, SQL Server takes an explicit value only while IDENTITY_INSERT is ON for
			' BoningEntry in this session. The caller can set that on this connection beforehand.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = lngfldBoningEntryID
				scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
				If strfldBoningEntryBodyNumber Is Nothing Then
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
				End If
				If Not lngfldBoningEntryStatusID.HasValue Then
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
				End If
				If Not decfldBoningEntrySize.HasValue Then
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
				End If

				' The caller's connection remains open after this call whether it succeeds or
				' fails.
				scCommand.ExecuteNonQuery()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Sub


	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="scConnection">The SqlConnection object used to perform the database operation.</param>
	''' <param name="drBoningEntry">A datarow from the table clsDrBoningEntry.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="scConnection"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="drBoningEntry"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbBoningEntry.clsDrBoningEntry)
		' Uses the caller's open connection. The row's key is overwritten only after the insert
		' succeeds, and if either command fails the row keeps its previous key.
		Try
			Dim strSql As String = "INSERT INTO [BoningEntry] ([fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize)"

			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBoningEntryDate)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntryWeight)
				scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryBodyNumber)
				scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
				scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntrySize)

				' On failure the identity query is skipped and the row keeps whatever key it had.
				scCommand.ExecuteNonQuery()
			End Using

			' Retrieve the auto assigned key(s)
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30

				' Written while the caller's connection is still open, since @@Identity only
				' reflects inserts on this session. A DBNull result goes into the row without
				' error.
				drRow(FieldNamefldBoningEntryID) = scCommand.ExecuteScalar()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.InsertAutoKeys: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Sub


	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="scConnection">The SqlConnection object used to perform the database operation.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="scConnection"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="drBoningEntry"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbBoningEntry.clsDrBoningEntry)
		Try
			Dim strSql As String = "INSERT INTO [BoningEntry] ([fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryID, @fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize)"

			' Same connection rules and the same IDENTITY_INSERT condition as the typed manual-key
			' overload.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				' Read from the row as stored; a DBNull key becomes NULL and is rejected by the
				' primary key.
				scCommand.Parameters.Add("@fldBoningEntryID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryID)
				scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBoningEntryDate)
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntryWeight)
				scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldBoningEntryBodyNumber)
				scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = drRow(FieldNamefldBoningEntryStatusID)
				scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = drRow(FieldNamefldBoningEntrySize)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Sub

#End Region

#Region " Insert with SqlConnection and SqlTransaction "

	''' <summary>Insert a record into the table "BoningEntry".</summary>
	''' <param name="scConnection">The SqlConnection object used to perform the database operation.</param>
	''' <param name="stTransaction">The SqlTransaction object used to perform the database operation.</param>
	''' <param name="dtfldBoningEntryDate">.</param>
	''' <param name="shtfldOperatorCode">.</param>
	''' <param name="decfldBoningEntryWeight">.</param>
	''' <param name="strfldBoningEntryBodyNumber">.</param>
	''' <param name="lngfldBoningEntryStatusID">.</param>
	''' <param name="decfldBoningEntrySize">.</param>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="scConnection"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="stTransaction"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="dtfldBoningEntryDate"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="shtfldOperatorCode"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ArgumentNullException">Thrown when <paramref name="decfldBoningEntryWeight"/> is null (Nothing in Visual Basic).</exception>
	''' <exception cref="ApplicationException">Thrown when an exception error condition occurs.</exception>
	''' <exception cref="ConstraintException">Thrown when a duplicate record is detected.</exception>
	''' <returns>The primary key field fldBoningEntryID of type System.Int64.</returns>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
				ByVal stTransaction As SqlClient.SqlTransaction, _
				ByVal dtfldBoningEntryDate As Date, _
				ByVal shtfldOperatorCode As Int16, _
				ByVal decfldBoningEntryWeight As Decimal, _
				ByVal strfldBoningEntryBodyNumber As String, _
				ByVal lngfldBoningEntryStatusID As Nullable(Of Int64), _
				ByVal decfldBoningEntrySize As Nullable(Of Decimal) _
				) As Int64

		' The insert and the key lookup both run in stTransaction. The key is returned even though
		' the row is not yet committed.
		Try
			Dim strSql As String = "INSERT INTO [BoningEntry] ([fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize]) VALUES (@fldBoningEntryDate, @fldOperatorCode, @fldBoningEntryWeight, @fldBoningEntryBodyNumber, @fldBoningEntryStatusID, @fldBoningEntrySize)"

			' Runs inside the caller's transaction, which must belong to scConnection. Nothing
			' here commits or rolls back, so the row only persists once the caller commits.
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBoningEntryDate", SqlDbType.DateTime).Value = dtfldBoningEntryDate
				scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				scCommand.Parameters.Add("@fldBoningEntryWeight", SqlDbType.Money).Value = decfldBoningEntryWeight
				If strfldBoningEntryBodyNumber Is Nothing Then
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntryBodyNumber", SqlDbType.VarChar).Value = strfldBoningEntryBodyNumber
				End If
				If Not lngfldBoningEntryStatusID.HasValue Then
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntryStatusID", SqlDbType.BigInt).Value = lngfldBoningEntryStatusID
				End If
				If Not decfldBoningEntrySize.HasValue Then
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@fldBoningEntrySize", SqlDbType.Money).Value = decfldBoningEntrySize
				End If

				scCommand.ExecuteNonQuery()
			End Using

			' Retrieve the auto assigned key(s)
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' The identity query must carry the same transaction, because SqlClient refuses to
				' run a command without its Transaction set on a connection that has a pending
				' local transaction. If the caller later rolls back, the returned key no longer
				' names a row.
				Insert = CLng(scCommand.ExecuteScalar())
			End Using

		Catch exc As Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsDbBoningEntry.Insert: Error inserting record to table ""BoningEntry"": " & exc.Message, exc)
		End Try
	End Function

#End Region

End Class
