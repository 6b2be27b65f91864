' Writes rows of the CompanyType table through ADO.NET: each method builds a fixed parameterised
' INSERT or UPDATE, binds either the caller's values or values read from a row object by the
' field-name constants, and runs it with a 15-second timeout. Overloads come in three connection
' modes: they open and close their own connection from Connection.RalbetoConnectionString, run on
' a caller-supplied open connection, or run on a caller's connection and transaction. Auto-key
' inserts read back the generated CompanyTypeID with SELECT @@Identity on the same connection,
' while manual-key inserts supply the ID themselves. Each failure except a thread abort is
' rethrown as an ApplicationException carrying the original as its inner exception.
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompanyType
	'Database properties
	Public Const FieldNameCompanyTypeID As String = "CompanyTypeID"

	''' <summary>
	''' Database types that pair with the field names: SmallInt for the key (Int16 in code), VarChar
	''' for the description and Bit for the Boolean flag, the same types the methods below bind
	''' their parameters with.
	''' </summary>
	Public Const FieldTypeCompanyTypeID As SqlDbType = SqlDbType.SmallInt

	Public Const FieldNameCompanyTypeDesc As String = "CompanyTypeDesc"

	Public Const FieldTypeCompanyTypeDesc As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameCompanyTypeInactive As String = "CompanyTypeInactive"

	Public Const FieldTypeCompanyTypeInactive As SqlDbType = SqlDbType.Bit

	''' <summary>
	''' Inserts a row, lets the database assign CompanyTypeID and returns it. Because it opens its
	''' own connection without a transaction, the insert commits on its own and cannot take part in
	''' a caller's transaction.
	''' </summary>
	Friend Shared Function Insert(ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean) As Int16

		Dim strSQL As String
		Dim shtNewID As Int16

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeDesc, @CompanyTypeInactive)"

				' A new connection is made per call; the Using block disposes it even when a
				' statement throws, so the explicit Close below is reached only on success.
				Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
					scConnection.Open()

					'Insert row into the database
					Using scCommand As New SqlCommand(strSQL, scConnection)
						' Each command gets 15 seconds, half the SqlCommand default of 30, and the
						' limit applies to each command separately.
						scCommand.CommandTimeout = 15

						' No Size is set, so ADO.NET sizes the VarChar parameter from the string's
						' length. A Nothing description leaves the parameter without a value and
						' the command fails; DBNull.Value is what sends SQL NULL.
						scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
						scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

						scCommand.ExecuteNonQuery()
					End Using

					'Get the new ID that was assigned to the row
					Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
						scCommand.CommandTimeout = 15
						' ExecuteScalar returns @@Identity as a Decimal object; CShort narrows it
						' to Int16, e.g. 42D becomes 42, while a value above 32767 raises an
						' OverflowException that the Catch below wraps.
						shtNewID = CShort(scCommand.ExecuteScalar)
					End Using

					scConnection.Close()
				End Using
		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			' The original exception stays available as InnerException, and its message is
			' appended so the wrapper's text alone already shows the database error.
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

		' Only reached when both commands succeeded, so the value is the ID read back above.
		Return shtNewID

	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen CompanyTypeID on a connection of its own.
	''' </summary>
	Friend Shared Sub Insert(ByVal shtCompanyTypeID As Int16 _
	 , ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean)

		Dim strSQL As String

		Try
				' IDENTITY_INSERT is switched on just for this batch so the explicit key is
				' accepted in the identity column, and switched off again at its end because a
				' session can have it on for only one table at a time.
				strSQL = "SET IDENTITY_INSERT [CompanyType] ON; INSERT INTO [CompanyType] " _
				 & "([CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeID, @CompanyTypeDesc, @CompanyTypeInactive); SET IDENTITY_INSERT [CompanyType] OFF"

				Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
					scConnection.Open()

					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 15

						' The key is bound as SmallInt, matching the Int16 argument and the column
						' type in FieldTypeCompanyTypeID.
						scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
						scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
						scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

						scCommand.ExecuteNonQuery()
					End Using

					scConnection.Close()
				End Using
		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Same flow as the auto-key Insert function, but it reads the description and flag from the
	''' row object by the field-name constants and writes the generated ID back into the row instead
	''' of returning it.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeDesc, @CompanyTypeInactive)"

				Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
					scConnection.Open()

					'Insert row into the database
					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 15

						' The row's values are passed as objects, so whatever the row holds,
						' including DBNull, is sent as is under the declared VarChar and Bit
						' types.
						scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
						scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

						scCommand.ExecuteNonQuery()
					End Using

					'Get the new ID that was assigned to the row
					Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
						scCommand.CommandTimeout = 15
						' The scalar is stored without the CShort conversion the Insert functions
						' use, so the row receives the Decimal object returned for @@Identity. If
						' the INSERT threw, this line is never reached and the row keeps its old
						' key.
						drRow(FieldNameCompanyTypeID) = scCommand.ExecuteScalar
					End Using

					scConnection.Close()
				End Using
		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.InsertAutoKeys: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Inserts the row with the CompanyTypeID it already holds, using the same IDENTITY_INSERT
	''' batch as the explicit-key Insert overload.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "SET IDENTITY_INSERT [CompanyType] ON; INSERT INTO [CompanyType] " _
				 & "([CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeID, @CompanyTypeDesc, @CompanyTypeInactive); SET IDENTITY_INSERT [CompanyType] OFF"

				Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
					scConnection.Open()

					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 15

						scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
						scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
						scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

						scCommand.ExecuteNonQuery()
					End Using

					scConnection.Close()
				End Using
		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Auto-key insert on a connection the caller owns: it must already be open and is left open
	''' afterwards. No transaction is attached, so this overload cannot run while the connection has
	''' a pending SqlTransaction; the transaction overload is needed then.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection _
	 , ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean) As Int16

		Dim strSQL As String
		Dim shtNewID As Int16

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeDesc, @CompanyTypeInactive)"

				'Insert row into the database
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

					scCommand.ExecuteNonQuery()
				End Using

				'Get the new ID that was assigned to the row
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					shtNewID = CShort(scCommand.ExecuteScalar)
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

		Return shtNewID

	End Function

	''' <summary>
	''' Explicit-key insert on the caller's open connection. Unlike the self-connecting overload,
	''' this batch does not switch IDENTITY_INSERT, so the explicit CompanyTypeID is only accepted
	''' if the caller has already enabled it for [CompanyType] in this session.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal shtCompanyTypeID As Int16 _
	 , ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean)

		Dim strSQL As String

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeID, @CompanyTypeDesc, @CompanyTypeInactive)"

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

					scCommand.ExecuteNonQuery()
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Row-based auto-key insert on the caller's open connection; the generated ID is written into
	''' the row's CompanyTypeID field once both commands have succeeded.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeDesc, @CompanyTypeInactive)"

				'Insert row into the database
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

					scCommand.ExecuteNonQuery()
				End Using

				'Get the new ID that was assigned to the row
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					drRow(FieldNameCompanyTypeID) = scCommand.ExecuteScalar
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.InsertAutoKeys: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Explicit-key insert from a row on the caller's connection; as with the matching Insert
	''' overload, IDENTITY_INSERT must already be on for the session.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeID, @CompanyTypeDesc, @CompanyTypeInactive)"

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

					scCommand.ExecuteNonQuery()
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
	 , ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean) As Int16

		Dim strSQL As String
		Dim shtNewID As Int16

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeDesc, @CompanyTypeInactive)"

				'Insert row into the database
				Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

					scCommand.ExecuteNonQuery()
				End Using

				'Get the new ID that was assigned to the row
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
					scCommand.CommandTimeout = 15
					shtNewID = CShort(scCommand.ExecuteScalar)
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

		Return shtNewID

	End Function

	''' <summary>
	''' Explicit-key insert inside the caller's transaction; the caller has to enable
	''' IDENTITY_INSERT on the session beforehand, since this batch does not.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
	 , ByVal shtCompanyTypeID As Int16 _
	 , ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean)

		Dim strSQL As String

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeID, @CompanyTypeDesc, @CompanyTypeInactive)"

				Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

					scCommand.ExecuteNonQuery()
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Row-based auto-key insert in the caller's transaction. The ID written into drRow comes from
	''' the uncommitted insert and is not reverted if the caller later rolls back.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
	 , ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeDesc, @CompanyTypeInactive)"

				'Insert row into the database
				Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

					scCommand.ExecuteNonQuery()
				End Using

				'Get the new ID that was assigned to the row
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
					scCommand.CommandTimeout = 15
					drRow(FieldNameCompanyTypeID) = scCommand.ExecuteScalar
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.InsertAutoKeys: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Row-based explicit-key insert in the caller's transaction, with the same IDENTITY_INSERT
	''' precondition as the other caller-connection explicit-key inserts.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
	 , ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "INSERT INTO [CompanyType] " _
				 & "([CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive]) " _
				 & "VALUES (@CompanyTypeID, @CompanyTypeDesc, @CompanyTypeInactive)"

				Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

					scCommand.ExecuteNonQuery()
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Insert: Error inserting record to table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Overwrites both non-key columns of the row whose CompanyTypeID matches. The affected-row
	''' count from ExecuteNonQuery is discarded, so an ID that matches no row completes without
	''' error.
	''' </summary>
	Friend Shared Sub Update(ByVal shtCompanyTypeID As Int16 _
	 , ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean)

		Dim strSQL As String

		Try
				strSQL = "UPDATE [CompanyType] SET " _
				 & "[CompanyTypeDesc] = @CompanyTypeDesc, " _
				 & "[CompanyTypeInactive] = @CompanyTypeInactive " _
				 & "WHERE [CompanyTypeID] = @CompanyTypeID"

				Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
					scConnection.Open()

					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 15

						scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
						scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
						scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

						scCommand.ExecuteNonQuery()
					End Using

					scConnection.Close()
				End Using
		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Same update with all three values read from drRow by the field-name constants; the key held
	''' in the row decides which database row is changed.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "UPDATE [CompanyType] SET " _
				 & "[CompanyTypeDesc] = @CompanyTypeDesc, " _
				 & "[CompanyTypeInactive] = @CompanyTypeInactive " _
				 & "WHERE [CompanyTypeID] = @CompanyTypeID"

				Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
					scConnection.Open()

					Using scCommand As New SqlCommand(strSQL, scConnection)
						scCommand.CommandTimeout = 15

						scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
						scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
						scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

						scCommand.ExecuteNonQuery()
					End Using

					scConnection.Close()
				End Using
		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Updates only the columns named by the supplied parameters. Each parameter's name without its
	''' leading '@' is used as the column name, so callers must name parameters exactly like
	''' columns.
	''' </summary>
	Friend Shared Sub Update(ByVal shtCompanyTypeID As Int16 _
	, ByVal ParamArray aspParams() As SqlParameter)

		'Do not include the code-generation comments if more parameters are manually added
		'  <GenerateCode> CodeTemplates\ClassFiles\clsRalbetoDbTable.vb.xslt
		'  <GenerateCodeForEach select="Columns/Column[not(@Identity)]/@Name"
		'   ParameterName="FieldName"/>
		'  <GenerateCodeForEach select="Columns/Column[@Identity = 'true']/@Name"
		'   ParameterName="IdField" vars="IdType"/>

		Dim strSQL As String
		Dim strSetFields As New List(Of String)

		Try
			'NOTE: Only the "ParamArray aspParams() As SqlParameter" is manually added to this method
			For Each spCurrent As SqlParameter In aspParams
				' This check runs before any connection is opened, and its exception is itself
				' wrapped again by the Catch below.
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				' Only the names go into the SQL text; the values stay bound as parameters, and
				' the brackets make each name a quoted identifier.
				strSetFields.Add( _
				 "[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "]" _
				 & " = " & spCurrent.ParameterName)
			Next

			strSQL = "UPDATE [CompanyType] SET " & String.Join(", ", strSetFields.ToArray) _
			 & " WHERE " _
			 & "[CompanyTypeID] = @CompanyTypeID"
			'</GenerateCode>
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15
					' The key is added here under the fixed name @CompanyTypeID, so a caller must
					' not pass its own parameter of that name as well.
					scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
					' AddRange attaches the caller's SqlParameter objects themselves, and a
					' SqlParameter can belong to only one command's parameter collection at a
					' time.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " _
			 & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Full update on the caller's open connection with no transaction attached; it neither opens
	''' nor closes scConnection.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection _
	 , ByVal shtCompanyTypeID As Int16 _
	 , ByVal strCompanyTypeDesc As String _
	 , ByVal blnCompanyTypeInactive As Boolean)

		Dim strSQL As String

		Try
				strSQL = "UPDATE [CompanyType] SET " _
				 & "[CompanyTypeDesc] = @CompanyTypeDesc, " _
				 & "[CompanyTypeInactive] = @CompanyTypeInactive " _
				 & "WHERE [CompanyTypeID] = @CompanyTypeID"

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = shtCompanyTypeID
					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = strCompanyTypeDesc
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = blnCompanyTypeInactive

					scCommand.ExecuteNonQuery()
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	''' <summary>
	''' Row-based update on the caller's connection; like the other overloads without a transaction,
	''' it cannot run while that connection has a pending transaction.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection _
	 , ByVal drRow As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)

		Dim strSQL As String

		Try
				strSQL = "UPDATE [CompanyType] SET " _
				 & "[CompanyTypeDesc] = @CompanyTypeDesc, " _
				 & "[CompanyTypeInactive] = @CompanyTypeInactive " _
				 & "WHERE [CompanyTypeID] = @CompanyTypeID"

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15

					scCommand.Parameters.Add("@CompanyTypeID", SqlDbType.SmallInt).Value = drRow(FieldNameCompanyTypeID)
					scCommand.Parameters.Add("@CompanyTypeDesc", SqlDbType.VarChar).Value = drRow(FieldNameCompanyTypeDesc)
					scCommand.Parameters.Add("@CompanyTypeInactive", SqlDbType.Bit).Value = drRow(FieldNameCompanyTypeInactive)

					scCommand.ExecuteNonQuery()
				End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw
		Catch oExcept As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Update: Error updating record in table ""CompanyType"": " & oExcept.Message, oExcept)
		End Try

	End Sub

End Class
