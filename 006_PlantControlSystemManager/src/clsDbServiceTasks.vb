' Writes new rows to the SQL Server table ServiceTasks, offering one parameterised INSERT in
' several shapes: from separate values or from a clsDrServiceTasks row, with the key left to the
' database or supplied explicitly. Each shape runs either on its own connection built from
' modGlobals.Connection.PcsConnectionString or on one the caller passes in. Where the database
' makes the key, a second command on the same connection reads @@Identity right after the insert
' and returns it or stores it in the row. Every failure except a thread abort is rethrown as an
' ApplicationException naming the table.
Partial Friend NotInheritable Class clsDbServiceTasks

	''' <summary>
	''' Each column has a name constant paired with its SqlDbType constant, but the methods below
	''' write the same names and types inline in their SQL text and parameter calls rather than
	''' reading these, so renaming or retyping a column means changing both places.
	''' </summary>
	Public Const FieldNamefldServiceTasksID As String = "fldServiceTasksID"
	Public Const FieldTypefldServiceTasksID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldServiceTasksDescription As String = "fldServiceTasksDescription"
	Public Const FieldTypefldServiceTasksDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldServiceTasksSchedule As String = "fldServiceTasksSchedule"
	Public Const FieldTypefldServiceTasksSchedule As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldServiceTasksExecuted As String = "fldServiceTasksExecuted"
	Public Const FieldTypefldServiceTasksExecuted As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldServiceTasksActive As String = "fldServiceTasksActive"
	Public Const FieldTypefldServiceTasksActive As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldServiceTasksDays As String = "fldServiceTasksDays"
	Public Const FieldTypefldServiceTasksDays As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldServiceTasksTypeID As String = "fldServiceTasksTypeID"
	Public Const FieldTypefldServiceTasksTypeID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldServiceTasksPriority As String = "fldServiceTasksPriority"
	Public Const FieldTypefldServiceTasksPriority As SqlDbType = SqlDbType.Int
	Public Const FieldNamefldServiceTasksNote As String = "fldServiceTasksNote"
	Public Const FieldTypefldServiceTasksNote As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldServiceTasksParameters As String = "fldServiceTasksParameters"
	Public Const FieldTypefldServiceTasksParameters As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' Inserts one row from separate values on a connection it opens and disposes itself, then
	''' returns the key the database assigned; because both commands run on that one open
	''' connection, they share a session, which the identity read depends on.
	''' </summary>
	Friend Shared Function Insert( _
				ByVal strfldServiceTasksDescription As String, _
				ByVal dtfldServiceTasksSchedule As DateTime, _
				ByVal dtfldServiceTasksExecuted As DateTime, _
				ByVal blnfldServiceTasksActive As Boolean, _
				ByVal strfldServiceTasksDays As String, _
				ByVal lngfldServiceTasksTypeID As Int64, _
				ByVal intfldServiceTasksPriority As Int32, _
				ByVal strfldServiceTasksNote As String, _
				ByVal strfldServiceTasksParameters As String _
			) As Int64
		Try
			' fldServiceTasksID is left out of the column list so the database generates it; the
			' value is then fetched by the identity query that follows.
			Const strSQL As String = "INSERT INTO [ServiceTasks] ([fldServiceTasksDescription]" & _
				", [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive]" & _
				", [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority]" & _
				", [fldServiceTasksNote], [fldServiceTasksParameters]" & _
				") VALUES (@fldServiceTasksDescription, @fldServiceTasksSchedule" & _
				", @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays" & _
				", @fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote" & _
				", @fldServiceTasksParameters" & _
				")"
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					' The command waits up to 30 seconds; a timeout surfaces as an exception that
					' the catch below wraps like any other failure.
					cmdToExecute.CommandTimeout = 30

					' Description is bound exactly as passed; only Days, Note and Parameters below
					' turn Nothing into DBNull.
					cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
					' Schedule and Executed are non-nullable DateTime arguments sent as SQL
					' datetime, which starts at 1753, so a value such as DateTime.MinValue (year
					' 1) raises an error here that ends up wrapped in the ApplicationException.
					cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
					cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
					' The Boolean is sent as a bit: True becomes 1 and False becomes 0.
					cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
					' Nothing is replaced by DBNull.Value so the column stores NULL; an empty
					' string is not Nothing and is stored as an empty varchar instead.
					If strfldServiceTasksDays Is Nothing Then
						cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
					End If
					cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
					cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
					If strfldServiceTasksNote Is Nothing Then
						cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
					End If
					If strfldServiceTasksParameters Is Nothing Then
						cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
					End If

					' The affected-row count is ignored; a rejected row raises a SqlException,
					' which skips the identity read and goes to the catch.
					cmdToExecute.ExecuteNonQuery()

				End Using
				' @@Identity gives the last identity value made in this session, so this query has
				' to run after the INSERT and on the same still-open connection; on a new
				' connection it would not see the value just generated.
				Using cmdToExecute As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					cmdToExecute.CommandTimeout = 30

					' SQL Server returns @@Identity as a numeric, which arrives as a Decimal; for
					' a new key of 42 the scalar is Decimal 42 and CType turns it into Int64 42,
					' which becomes the function result.
					Insert = CType(cmdToExecute.ExecuteScalar, Int64)

				End Using
				' Closing here comes before the Using block disposes the connection, which would
				' close it anyway.
				scConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			' The original exception is kept as InnerException and its message is appended, so the
			' SQL error text stays visible to callers.
			Throw New ApplicationException( _
					"clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & exp.Message, exp _
				)

		End Try

	End Function

	''' <summary>
	''' Inserts one row with a key chosen by the caller, on a connection it owns; no key is returned
	''' because the caller already has it.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal lngfldServiceTasksID As Int64, _
				ByVal strfldServiceTasksDescription As String, _
				ByVal dtfldServiceTasksSchedule As DateTime, _
				ByVal dtfldServiceTasksExecuted As DateTime, _
				ByVal blnfldServiceTasksActive As Boolean, _
				ByVal strfldServiceTasksDays As String, _
				ByVal lngfldServiceTasksTypeID As Int64, _
				ByVal intfldServiceTasksPriority As Int32, _
				ByVal strfldServiceTasksNote As String, _
				ByVal strfldServiceTasksParameters As String _
			)
		Try
			' IDENTITY_INSERT is a per-session setting that lets an explicit value go into the
			' identity column, so switching it ON, inserting and switching it OFF are sent as one
			' batch on this connection, leaving the setting off afterwards for later work.
			Const strSQL As String = "SET IDENTITY_INSERT [ServiceTasks] ON; INSERT INTO [ServiceTasks] ([fldServiceTasksID]" & _
				", [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted]" & _
				", [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID]" & _
				", [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]" & _
				") VALUES (@fldServiceTasksID, @fldServiceTasksDescription" & _
				", @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive" & _
				", @fldServiceTasksDays, @fldServiceTasksTypeID, @fldServiceTasksPriority" & _
				", @fldServiceTasksNote, @fldServiceTasksParameters" & _
				"); SET IDENTITY_INSERT [ServiceTasks] OFF"
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30

					' The explicit key is bound as BigInt, matching the Int64 the auto-key
					' overloads return.
					cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
					cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
					cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
					cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
					cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
					If strfldServiceTasksDays Is Nothing Then
						cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
					End If
					cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
					cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
					If strfldServiceTasksNote Is Nothing Then
						cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
					End If
					If strfldServiceTasksParameters Is Nothing Then
						cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
					End If

					' Unlike the auto-key overload, no identity query follows, since the key is
					' the one the caller supplied.
					cmdToExecute.ExecuteNonQuery()

				End Using
				scConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
					"clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & exp.Message, exp _
				)

		End Try

	End Sub

	''' <summary>
	''' Inserts the values held in a clsDrServiceTasks row, lets the database pick the key, and
	''' writes that key back into the same row object, so the caller sees the new ID on the row it
	''' passed.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrServiceTasks)
		Try
			Const strSQL As String = "INSERT INTO [ServiceTasks] ([fldServiceTasksDescription]" & _
				", [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive]" & _
				", [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority]" & _
				", [fldServiceTasksNote], [fldServiceTasksParameters]" & _
				") VALUES (@fldServiceTasksDescription, @fldServiceTasksSchedule" & _
				", @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays" & _
				", @fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote" & _
				", @fldServiceTasksParameters" & _
				")"
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30

					' Values are read from the row by column name and bound as stored; a field
					' that already holds DBNull is sent as NULL, so no Nothing checks are needed
					' in this variant.
					cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksDescription")
					cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow.Item("fldServiceTasksSchedule")
					cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow.Item("fldServiceTasksExecuted")
					cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow.Item("fldServiceTasksActive")
					cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksDays")
					cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow.Item("fldServiceTasksTypeID")
					cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow.Item("fldServiceTasksPriority")
					cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksNote")
					cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksParameters")

					cmdToExecute.ExecuteNonQuery()

				End Using
				' The identity read follows the INSERT on the same connection for the same session
				' reason as in the value-based Insert.
				Using cmdToExecute As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					cmdToExecute.CommandTimeout = 30

					' The raw scalar (a Decimal from @@Identity) is assigned to the row's key
					' field without CType, so any conversion to the column's type is left to the
					' row.
					drRow.Item("fldServiceTasksID") = cmdToExecute.ExecuteScalar

				End Using
				scConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
					"clsDbServiceTasks.InsertAutoKeys: Error inserting record to table ""ServiceTasks"": " & exp.Message, exp _
				)

		End Try

	End Sub

	''' <summary>
	''' Inserts a row whose fldServiceTasksID is already set, using the same IDENTITY_INSERT
	''' ON/INSERT/OFF batch as the explicit-key Insert, and leaves the row unchanged.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrServiceTasks)
		Try
			Const strSQL As String = "SET IDENTITY_INSERT [ServiceTasks] ON; INSERT INTO [ServiceTasks] ([fldServiceTasksID]" & _
				", [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted]" & _
				", [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID]" & _
				", [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]" & _
				") VALUES (@fldServiceTasksID, @fldServiceTasksDescription" & _
				", @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive" & _
				", @fldServiceTasksDays, @fldServiceTasksTypeID, @fldServiceTasksPriority" & _
				", @fldServiceTasksNote, @fldServiceTasksParameters" & _
				"); SET IDENTITY_INSERT [ServiceTasks] OFF"
			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdToExecute.CommandTimeout = 30

					' The key is taken from the row instead of being generated, so it must be
					' filled in before this call.
					cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = drRow.Item("fldServiceTasksID")
					cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksDescription")
					cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow.Item("fldServiceTasksSchedule")
					cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow.Item("fldServiceTasksExecuted")
					cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow.Item("fldServiceTasksActive")
					cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksDays")
					cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow.Item("fldServiceTasksTypeID")
					cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow.Item("fldServiceTasksPriority")
					cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksNote")
					cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksParameters")

					cmdToExecute.ExecuteNonQuery()

				End Using
				scConnection.Close()
			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
					"clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & exp.Message, exp _
				)

		End Try

	End Sub

	''' <summary>
	''' Same as the first Insert but runs on a connection the caller supplies; the connection must
	''' already be open, and it is neither opened nor closed here, so the caller keeps ownership and
	''' can run several inserts on it.
	''' </summary>
	Friend Shared Function Insert( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal strfldServiceTasksDescription As String, _
				ByVal dtfldServiceTasksSchedule As DateTime, _
				ByVal dtfldServiceTasksExecuted As DateTime, _
				ByVal blnfldServiceTasksActive As Boolean, _
				ByVal strfldServiceTasksDays As String, _
				ByVal lngfldServiceTasksTypeID As Int64, _
				ByVal intfldServiceTasksPriority As Int32, _
				ByVal strfldServiceTasksNote As String, _
				ByVal strfldServiceTasksParameters As String _
			) As Int64
		Try
			Const strSQL As String = "INSERT INTO [ServiceTasks] ([fldServiceTasksDescription]" & _
				", [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive]" & _
				", [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority]" & _
				", [fldServiceTasksNote], [fldServiceTasksParameters]" & _
				") VALUES (@fldServiceTasksDescription, @fldServiceTasksSchedule" & _
				", @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays" & _
				", @fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote" & _
				", @fldServiceTasksParameters" & _
				")"
			' Only the command is disposed at the end of this block; the caller's connection stays
			' open.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
				cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
				cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
				cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
				If strfldServiceTasksDays Is Nothing Then
					cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
				End If
				cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
				cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
				If strfldServiceTasksNote Is Nothing Then
					cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
				End If
				If strfldServiceTasksParameters Is Nothing Then
					cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
				End If

				cmdToExecute.ExecuteNonQuery()

			End Using
			' Running on the caller's connection, the identity query reads the value from this
			' method's INSERT only because nothing else has run on that session in between.
			Using cmdToExecute As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 30

				' Returning from inside the Using still disposes the command, and the
				' Decimal-to-Int64 conversion is the same as in the first Insert.
				Return CType(cmdToExecute.ExecuteScalar, Int64)

			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
					"clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & exp.Message, exp _
				)

		End Try

	End Function

	''' <summary>
	''' Explicit-key insert on the caller's open connection, which is left open afterwards.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal lngfldServiceTasksID As Int64, _
				ByVal strfldServiceTasksDescription As String, _
				ByVal dtfldServiceTasksSchedule As DateTime, _
				ByVal dtfldServiceTasksExecuted As DateTime, _
				ByVal blnfldServiceTasksActive As Boolean, _
				ByVal strfldServiceTasksDays As String, _
				ByVal lngfldServiceTasksTypeID As Int64, _
				ByVal intfldServiceTasksPriority As Int32, _
				ByVal strfldServiceTasksNote As String, _
				ByVal strfldServiceTasksParameters As String _
			)
		Try
			' This statement has no IDENTITY_INSERT switch, so if fldServiceTasksID is an identity
			' column, the caller's session must already allow explicit values for ServiceTasks
			' before calling.
			Const strSQL As String = "INSERT INTO [ServiceTasks] ([fldServiceTasksID]" & _
				", [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted]" & _
				", [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID]" & _
				", [fldServiceTasksPriority], [fldServiceTasksNote], [fldServiceTasksParameters]" & _
				") VALUES (@fldServiceTasksID, @fldServiceTasksDescription" & _
				", @fldServiceTasksSchedule, @fldServiceTasksExecuted, @fldServiceTasksActive" & _
				", @fldServiceTasksDays, @fldServiceTasksTypeID, @fldServiceTasksPriority" & _
				", @fldServiceTasksNote, @fldServiceTasksParameters" & _
				")"
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				' The caller-supplied key is bound as BigInt with the other values, and Nothing
				' handling for Days, Note and Parameters matches the other value-based overloads.
				cmdToExecute.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
				cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
				cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
				cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
				cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
				If strfldServiceTasksDays Is Nothing Then
					cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
				End If
				cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
				cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
				If strfldServiceTasksNote Is Nothing Then
					cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
				End If
				If strfldServiceTasksParameters Is Nothing Then
					cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
				End If

				' No identity read follows; the key written is the one passed in.
				cmdToExecute.ExecuteNonQuery()

			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
					"clsDbServiceTasks.Insert: Error inserting record to table ""ServiceTasks"": " & exp.Message, exp _
				)

		End Try

	End Sub

	''' <summary>
	''' Row-based auto-key insert on the caller's open connection: the row supplies the values and
	''' receives the generated key, and the connection stays open afterwards.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrServiceTasks)
		Try
			Const strSQL As String = "INSERT INTO [ServiceTasks] ([fldServiceTasksDescription]" & _
				", [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive]" & _
				", [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority]" & _
				", [fldServiceTasksNote], [fldServiceTasksParameters]" & _
				") VALUES (@fldServiceTasksDescription, @fldServiceTasksSchedule" & _
				", @fldServiceTasksExecuted, @fldServiceTasksActive, @fldServiceTasksDays" & _
				", @fldServiceTasksTypeID, @fldServiceTasksPriority, @fldServiceTasksNote" & _
				", @fldServiceTasksParameters" & _
				")"
			' As in the other row-based variant, fields are bound straight from the row, so DBNull
			' values pass through as NULL.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdToExecute.CommandTimeout = 30

				cmdToExecute.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksDescription")
				cmdToExecute.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow.Item("fldServiceTasksSchedule")
				cmdToExecute.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow.Item("fldServiceTasksExecuted")
				cmdToExecute.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow.Item("fldServiceTasksActive")
				cmdToExecute.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksDays")
				cmdToExecute.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow.Item("fldServiceTasksTypeID")
				cmdToExecute.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow.Item("fldServiceTasksPriority")
				cmdToExecute.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksNote")
				cmdToExecute.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow.Item("fldServiceTasksParameters")

				cmdToExecute.ExecuteNonQuery()

			End Using
			' This query must stay right after the INSERT on the same connection, because any
			' identity generated on the session in between would be the value read.
			Using cmdToExecute As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 30

				' The generated key is written into the caller's row as the raw scalar, with the
				' same conversion behaviour as the self-connected InsertAutoKeys.
				drRow.Item("fldServiceTasksID") = cmdToExecute.ExecuteScalar

			End Using
		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			' Failures are wrapped with this method's name and the table, keeping the SQL error as
			' the inner exception.
			Throw New ApplicationException( _
					"clsDbServiceTasks.InsertAutoKeys: Error inserting record to table ""ServiceTasks"": " & exp.Message, exp _
				)

		End Try

	End Sub


End Class
