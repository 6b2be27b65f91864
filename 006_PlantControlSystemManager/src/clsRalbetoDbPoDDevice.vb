' Inserts and updates rows of the PoDDevice table through parameterised SQL built from fixed
' column lists. Each operation comes in up to three connection forms: one that opens and closes
' its own connection from Connection.RalbetoConnectionString, one that runs on a connection the
' caller supplies, and one that also enlists the command in the caller's transaction. Values
' arrive as typed arguments, where a Nothing nullable becomes DBNull, or from a
' clsRalbetoDrPoDDevice row read by the field-name constants, or, for partial updates, as
' caller-built SqlParameter objects that also define the SET clause. Every variant rethrows
' ThreadAbortException as is and wraps any other failure in an ApplicationException that keeps the
' original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice

#Region "Field Definitions for [PoDDevice]"

	' [DeviceID] ([Int])
	Public Const FieldNameDeviceID As String = "DeviceID"
	''' <summary>
	''' Each column has a name constant and a SqlDbType constant. The row-based overloads index the
	''' row with the name constants, and each command parameter uses the same SqlDbType as the
	''' matching type constant here. Changing a column therefore means editing this region and every
	''' SQL string and parameter list below.
	''' </summary>
	Public Const FieldTypeDeviceID As SqlDbType = SqlDbType.Int
	' [DeviceName] ([VarChar])
	Public Const FieldNameDeviceName As String = "DeviceName"
	Public Const FieldTypeDeviceName As SqlDbType = SqlDbType.VarChar
	' [LastTimestampUTC] ([DateTime2])
	Public Const FieldNameLastTimestampUTC As String = "LastTimestampUTC"
	Public Const FieldTypeLastTimestampUTC As SqlDbType = SqlDbType.DateTime2
	' [LastLongitude] ([Decimal])
	Public Const FieldNameLastLongitude As String = "LastLongitude"
	Public Const FieldTypeLastLongitude As SqlDbType = SqlDbType.Decimal
	' [LastLatitude] ([Decimal])
	Public Const FieldNameLastLatitude As String = "LastLatitude"
	Public Const FieldTypeLastLatitude As SqlDbType = SqlDbType.Decimal

#End Region

	''' <summary>
	''' Inserts one row using its own short-lived connection. DeviceID is written explicitly rather
	''' than generated, so the caller chooses the key. The three nullable arguments map Nothing to
	''' SQL NULL.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal intDeviceID As Integer, _
			ByVal strDeviceName As String, _
			ByVal dtLastTimestampUTC As DateTime?, _
			ByVal decLastLongitude As Decimal?, _
			ByVal decLastLatitude As Decimal?)
		' Building the SQL, opening the connection and executing all sit inside this Try, so any
		' failure, including a failed Open, leaves through the same wrapping Catch.
		Try
			' Initialise the command text
			Dim strSql As String = "INSERT INTO [PoDDevice] (" _
			 & "[DeviceID], " _
			 & "[DeviceName], " _
			 & "[LastTimestampUTC], " _
			 & "[LastLongitude], " _
			 & "[LastLatitude]" _
			 & ") VALUES (" _
			 & "@DeviceID, " _
			 & "@DeviceName, " _
			 & "@LastTimestampUTC, " _
			 & "@LastLongitude, " _
			 & "@LastLatitude" _
			 & ")"

			' Create the database objects
			Using cn As New SqlConnection(Connection.RalbetoConnectionString)
				cn.Open()

				Using cmd As New SqlCommand(strSql, cn)

					' Command timeout (in seconds) - should be > Connection Timeout
					cmd.CommandTimeout = 15

					' Create the database parameters
					cmd.Parameters.Add("@DeviceID", _
						SqlDbType.Int).Value = intDeviceID

					' A Nothing strDeviceName is assigned as it is, unlike the three nullable
					' fields below. SqlClient treats a parameter whose Value is Nothing as not
					' supplied, so the insert then fails and is reported through the Catch.
					cmd.Parameters.Add("@DeviceName", _
						SqlDbType.VarChar).Value = strDeviceName

					' On a Nullable, Is Nothing tests for a missing value. This branch turns that
					' into DBNull.Value, which SqlClient sends as NULL.
					If dtLastTimestampUTC Is Nothing Then
						cmd.Parameters.Add("@LastTimestampUTC", _
							SqlDbType.DateTime2).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@LastTimestampUTC", _
							SqlDbType.DateTime2).Value = dtLastTimestampUTC
					End If

					If decLastLongitude Is Nothing Then
						cmd.Parameters.Add("@LastLongitude", _
							SqlDbType.Decimal).Value = DBNull.Value
					Else
						' Assigning the Decimal? boxes its underlying Decimal, so the parameter
						' holds a plain Decimal. No precision or scale is set, so SqlClient
						' derives them from that value.
						cmd.Parameters.Add("@LastLongitude", _
							SqlDbType.Decimal).Value = decLastLongitude
					End If

					If decLastLatitude Is Nothing Then
						cmd.Parameters.Add("@LastLatitude", _
							SqlDbType.Decimal).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@LastLatitude", _
							SqlDbType.Decimal).Value = decLastLatitude
					End If

					' Do the insert
					cmd.ExecuteNonQuery()

				End Using
				' If ExecuteNonQuery throws, this Close is skipped, but End Using still disposes
				' and closes the connection.
				cn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unchanged so that a thread abort is not reported as a data error by the
			' general Catch below.
			Throw
		Catch ex As Exception
			' Example: if the server is unreachable, the message becomes the prefix
			' "clsRalbetoDbPoDDevice.Insert: Error inserting record to table "PoDDevice": "
			' followed by the SqlException text. That SqlException is kept as InnerException for
			' full detail.
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Insert: Error inserting record to table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts the values held in a clsRalbetoDrPoDDevice row, reading each one by column name
	''' through the row's default indexer. Each value is assigned exactly as returned, with no
	''' Nothing-to-DBNull step. An empty column therefore becomes NULL only if the row returns
	''' DBNull for it.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal drRow As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
		Try
			' Initialise the command text
			Dim strSql As String = "INSERT INTO [PoDDevice] (" _
			 & "[DeviceID], " _
			 & "[DeviceName], " _
			 & "[LastTimestampUTC], " _
			 & "[LastLongitude], " _
			 & "[LastLatitude]" _
			 & ") VALUES (" _
			 & "@DeviceID, " _
			 & "@DeviceName, " _
			 & "@LastTimestampUTC, " _
			 & "@LastLongitude, " _
			 & "@LastLatitude" _
			 & ")"

			' Create the database objects
			Using cn As New SqlConnection(Connection.RalbetoConnectionString)
				cn.Open()

				Using cmd As New SqlCommand(strSql, cn)

					' Command timeout (in seconds) - should be > Connection Timeout
					cmd.CommandTimeout = 15

					' Create the database parameters
					cmd.Parameters.Add("@DeviceID", _
						SqlDbType.Int).Value = _
						drRow(clsRalbetoDbPoDDevice.FieldNameDeviceID)
					cmd.Parameters.Add("@DeviceName", _
						SqlDbType.VarChar).Value = _
						drRow(clsRalbetoDbPoDDevice.FieldNameDeviceName)
					' Whatever object the row holds is passed through unchanged. It is converted
					' to DateTime2 only when the command runs, so a value of an unsuitable type
					' fails at ExecuteNonQuery, not at this assignment.
					cmd.Parameters.Add("@LastTimestampUTC", _
						SqlDbType.DateTime2).Value = _
						drRow(clsRalbetoDbPoDDevice.FieldNameLastTimestampUTC)
					cmd.Parameters.Add("@LastLongitude", _
						SqlDbType.Decimal).Value = _
						drRow(clsRalbetoDbPoDDevice.FieldNameLastLongitude)
					cmd.Parameters.Add("@LastLatitude", _
						SqlDbType.Decimal).Value = _
						drRow(clsRalbetoDbPoDDevice.FieldNameLastLatitude)

					' Do the insert
					cmd.ExecuteNonQuery()

				End Using
				cn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Insert: Error inserting record to table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs the same insert on a connection owned by the caller. The connection is neither opened
	''' nor closed here, so it must already be open, and it stays open for further commands.
	''' SqlClient refuses a command without a transaction on a connection that has a pending local
	''' transaction; the SqlTransaction overload covers that case.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal intDeviceID As Integer, _
			ByVal strDeviceName As String, _
			ByVal dtLastTimestampUTC As DateTime?, _
			ByVal decLastLongitude As Decimal?, _
			ByVal decLastLatitude As Decimal?)
		Try
			' Initialise the command text
			Dim strSql As String = "INSERT INTO [PoDDevice] (" _
			 & "[DeviceID], " _
			 & "[DeviceName], " _
			 & "[LastTimestampUTC], " _
			 & "[LastLongitude], " _
			 & "[LastLatitude]" _
			 & ") VALUES (" _
			 & "@DeviceID, " _
			 & "@DeviceName, " _
			 & "@LastTimestampUTC, " _
			 & "@LastLongitude, " _
			 & "@LastLatitude" _
			 & ")"

			' Create the database objects
			Using cmd As New SqlCommand(strSql, scConnection)

				' Command timeout (in seconds) - should be > Connection Timeout
				cmd.CommandTimeout = 15

				' Create the database parameters
				cmd.Parameters.Add("@DeviceID", _
					SqlDbType.Int).Value = intDeviceID

				cmd.Parameters.Add("@DeviceName", _
					SqlDbType.VarChar).Value = strDeviceName

				If dtLastTimestampUTC Is Nothing Then
					cmd.Parameters.Add("@LastTimestampUTC", _
						SqlDbType.DateTime2).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastTimestampUTC", _
						SqlDbType.DateTime2).Value = dtLastTimestampUTC
				End If

				If decLastLongitude Is Nothing Then
					cmd.Parameters.Add("@LastLongitude", _
						SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastLongitude", _
						SqlDbType.Decimal).Value = decLastLongitude
				End If

				If decLastLatitude Is Nothing Then
					cmd.Parameters.Add("@LastLatitude", _
						SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastLatitude", _
						SqlDbType.Decimal).Value = decLastLatitude
				End If

				' Do the insert
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' On failure only the command is disposed. The caller's connection is left for the
			' caller to close.
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Insert: Error inserting record to table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based insert on the caller's open connection. It reads values like the first
	''' InsertManualKeys and treats the connection like the preceding Insert.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal drRow As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
		Try
			' Initialise the command text
			Dim strSql As String = "INSERT INTO [PoDDevice] (" _
			 & "[DeviceID], " _
			 & "[DeviceName], " _
			 & "[LastTimestampUTC], " _
			 & "[LastLongitude], " _
			 & "[LastLatitude]" _
			 & ") VALUES (" _
			 & "@DeviceID, " _
			 & "@DeviceName, " _
			 & "@LastTimestampUTC, " _
			 & "@LastLongitude, " _
			 & "@LastLatitude" _
			 & ")"

			' Create the database objects
			Using cmd As New SqlCommand(strSql, scConnection)

				' Command timeout (in seconds) - should be > Connection Timeout
				cmd.CommandTimeout = 15

				' Create the database parameters
				cmd.Parameters.Add("@DeviceID", _
					SqlDbType.Int).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameDeviceID)
				cmd.Parameters.Add("@DeviceName", _
					SqlDbType.VarChar).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameDeviceName)
				cmd.Parameters.Add("@LastTimestampUTC", _
					SqlDbType.DateTime2).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameLastTimestampUTC)
				cmd.Parameters.Add("@LastLongitude", _
					SqlDbType.Decimal).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameLastLongitude)
				cmd.Parameters.Add("@LastLatitude", _
					SqlDbType.Decimal).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameLastLatitude)

				' Do the insert
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Insert: Error inserting record to table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transaction form: the command receives both the connection and the transaction, and
	''' SqlClient requires the transaction to belong to that connection. The insert takes effect
	''' only if the caller commits. Nothing here commits or rolls back.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal intDeviceID As Integer, _
			ByVal strDeviceName As String, _
			ByVal dtLastTimestampUTC As DateTime?, _
			ByVal decLastLongitude As Decimal?, _
			ByVal decLastLatitude As Decimal?)
		Try
			' Initialise the command text
			Dim strSql As String = "INSERT INTO [PoDDevice] (" _
			 & "[DeviceID], " _
			 & "[DeviceName], " _
			 & "[LastTimestampUTC], " _
			 & "[LastLongitude], " _
			 & "[LastLatitude]" _
			 & ") VALUES (" _
			 & "@DeviceID, " _
			 & "@DeviceName, " _
			 & "@LastTimestampUTC, " _
			 & "@LastLongitude, " _
			 & "@LastLatitude" _
			 & ")"

			' Create the database objects
			Using cmd As New SqlCommand(strSql, scConnection, stTransaction)

				' Command timeout (in seconds) - should be > Connection Timeout
				cmd.CommandTimeout = 15

				' Create the database parameters
				cmd.Parameters.Add("@DeviceID", _
					SqlDbType.Int).Value = intDeviceID

				cmd.Parameters.Add("@DeviceName", _
					SqlDbType.VarChar).Value = strDeviceName

				If dtLastTimestampUTC Is Nothing Then
					cmd.Parameters.Add("@LastTimestampUTC", _
						SqlDbType.DateTime2).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastTimestampUTC", _
						SqlDbType.DateTime2).Value = dtLastTimestampUTC
				End If

				If decLastLongitude Is Nothing Then
					cmd.Parameters.Add("@LastLongitude", _
						SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastLongitude", _
						SqlDbType.Decimal).Value = decLastLongitude
				End If

				If decLastLatitude Is Nothing Then
					cmd.Parameters.Add("@LastLatitude", _
						SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastLatitude", _
						SqlDbType.Decimal).Value = decLastLatitude
				End If

				' Do the insert
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The wrapped exception leaves the transaction open, and the caller decides whether to
			' roll it back.
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Insert: Error inserting record to table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based insert inside the caller's transaction. It reads each column from drRow as the
	''' other InsertManualKeys overloads do.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal drRow As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
		Try
			' Initialise the command text
			Dim strSql As String = "INSERT INTO [PoDDevice] (" _
			 & "[DeviceID], " _
			 & "[DeviceName], " _
			 & "[LastTimestampUTC], " _
			 & "[LastLongitude], " _
			 & "[LastLatitude]" _
			 & ") VALUES (" _
			 & "@DeviceID, " _
			 & "@DeviceName, " _
			 & "@LastTimestampUTC, " _
			 & "@LastLongitude, " _
			 & "@LastLatitude" _
			 & ")"

			' Create the database objects
			Using cmd As New SqlCommand(strSql, scConnection, stTransaction)

				' Command timeout (in seconds) - should be > Connection Timeout
				cmd.CommandTimeout = 15

				' Create the database parameters
				cmd.Parameters.Add("@DeviceID", _
					SqlDbType.Int).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameDeviceID)
				cmd.Parameters.Add("@DeviceName", _
					SqlDbType.VarChar).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameDeviceName)
				cmd.Parameters.Add("@LastTimestampUTC", _
					SqlDbType.DateTime2).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameLastTimestampUTC)
				cmd.Parameters.Add("@LastLongitude", _
					SqlDbType.Decimal).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameLastLongitude)
				cmd.Parameters.Add("@LastLatitude", _
					SqlDbType.Decimal).Value = _
					drRow(clsRalbetoDbPoDDevice.FieldNameLastLatitude)

				' Do the insert
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Insert: Error inserting record to table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites every non-key column of the row whose DeviceID matches. DeviceID appears only in
	''' the WHERE clause, so it cannot be changed here. The affected-row count from ExecuteNonQuery
	''' is discarded, so when no row has that DeviceID the call returns normally with nothing
	''' changed.
	''' </summary>
	Friend Shared Sub Update(ByVal intDeviceID As Integer, ByVal strDeviceName As String, ByVal dtLastTimestampUTC As DateTime?, ByVal decLastLongitude As Decimal?, ByVal decLastLatitude As Decimal?)
		Try
			' Initialise the command text
			Dim strSql As String = "UPDATE [PoDDevice] SET " _
			 & "[DeviceName] = @DeviceName, " _
			 & "[LastTimestampUTC] = @LastTimestampUTC, " _
			 & "[LastLongitude] = @LastLongitude, " _
			 & "[LastLatitude] = @LastLatitude" _
			 & " WHERE [DeviceID] = @DeviceID"

			' Create the database objects
			Using cn As New SqlConnection(Connection.RalbetoConnectionString)
				cn.Open()

				Using cmd As New SqlCommand(strSql, cn)

					' Command timeout (in seconds) - should be > Connection Timeout
					cmd.CommandTimeout = 15

					' Where parameters
					cmd.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID

					' Set parameters
					cmd.Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = strDeviceName
					' Uses the same Nothing-to-DBNull mapping as Insert. A Nothing argument here
					' sets the stored column to NULL rather than leaving it alone. To keep a
					' column, pass its current value or use the SqlParameter overload.
					If dtLastTimestampUTC Is Nothing Then
						cmd.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = dtLastTimestampUTC
					End If
					If decLastLongitude Is Nothing Then
						cmd.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = decLastLongitude
					End If
					If decLastLatitude Is Nothing Then
						cmd.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = decLastLatitude
					End If

					' Do the update
					cmd.ExecuteNonQuery()

				End Using
				cn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update: DeviceID from the row selects the target, and the other four columns from
	''' the row overwrite it. Values pass through unchanged, so DBNull in the row becomes NULL in
	''' the table.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
		Try
			' Initialise the command text
			Dim strSql As String = "UPDATE [PoDDevice] SET " _
			 & "[DeviceName] = @DeviceName, " _
			 & "[LastTimestampUTC] = @LastTimestampUTC, " _
			 & "[LastLongitude] = @LastLongitude, " _
			 & "[LastLatitude] = @LastLatitude" _
			 & " WHERE [DeviceID] = @DeviceID"

			' Create the database objects
			Using cn As New SqlConnection(Connection.RalbetoConnectionString)
				cn.Open()

				Using cmd As New SqlCommand(strSql, cn)

					' Command timeout (in seconds) - should be > Connection Timeout
					cmd.CommandTimeout = 15

					' Where parameters
					cmd.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(clsRalbetoDbPoDDevice.FieldNameDeviceID)

					' Set parameters
					cmd.Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbPoDDevice.FieldNameDeviceName)
					cmd.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = drRow(clsRalbetoDbPoDDevice.FieldNameLastTimestampUTC)
					cmd.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = drRow(clsRalbetoDbPoDDevice.FieldNameLastLongitude)
					cmd.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = drRow(clsRalbetoDbPoDDevice.FieldNameLastLatitude)

					' Do the update
					cmd.ExecuteNonQuery()

				End Using
				cn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update that sets only the columns named by the supplied SqlParameter objects. Each
	''' parameter name must be "@" plus the exact column name, because the SET clause is derived
	''' from it. Values, types and NULLs (as DBNull.Value) are entirely the caller's.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal intDeviceID As Integer, _
			ByVal ParamArray aspParams As SqlParameter())
		' Holds one "[Column] = @Column" fragment per parameter, in the order the parameters were
		' passed.
		Dim aList As New List(Of String)
		Try
			' Build the Set clause
			For Each sp In aspParams
				' This check runs inside the Try, so its ApplicationException is caught and
				' wrapped again. For a parameter named X the outer message reads
				' "clsRalbetoDbPoDDevice.Update: Error updating record in table "PoDDevice":
				' Parameter name missing leading '@'. Parameter: X".
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' Example: @DeviceName and @LastLatitude give "UPDATE [PoDDevice] SET [DeviceName]
				' = @DeviceName, [LastLatitude] = @LastLatitude WHERE [DeviceID] = @DeviceID".
				' With no parameters the SET clause is empty, the server rejects the statement,
				' and the error comes back wrapped.
				aList.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
			Next
			' Initialise the command text
			Dim strSql As String = "UPDATE [PoDDevice] SET " & _
				String.Join(", ", aList.ToArray) & _
				" WHERE [DeviceID] = @DeviceID"

			' Create the database objects
			Using cn As New SqlConnection(Connection.RalbetoConnectionString)
				cn.Open()

				' The caller's own SqlParameter instances are attached to this command, not
				' copies. @DeviceID is added here, so a caller parameter with that name would
				' appear twice.
				Using cmd As New SqlCommand(strSql, cn)

					' Command timeout (in seconds) - should be > Connection Timeout
					cmd.CommandTimeout = 15

					' Where parameters
					cmd.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID

					' Set parameters
					cmd.Parameters.AddRange(aspParams)

					' Do the update
					cmd.ExecuteNonQuery()

				End Using
				cn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Full update on the caller's already-open connection, which is left open. Column handling
	''' matches the self-connecting typed Update.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intDeviceID As Integer, ByVal strDeviceName As String, ByVal dtLastTimestampUTC As DateTime?, ByVal decLastLongitude As Decimal?, ByVal decLastLatitude As Decimal?)
		Try
			' Initialise the command text
			Dim strSql As String = "UPDATE [PoDDevice] SET " _
			 & "[DeviceName] = @DeviceName, " _
			 & "[LastTimestampUTC] = @LastTimestampUTC, " _
			 & "[LastLongitude] = @LastLongitude, " _
			 & "[LastLatitude] = @LastLatitude" _
			 & " WHERE [DeviceID] = @DeviceID"

			' Create the database objects
			Using cmd As New SqlCommand(strSql, scConnection)

				' Command timeout (in seconds) - should be > Connection Timeout
				cmd.CommandTimeout = 15

				' Where parameters
				cmd.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID

				' Set parameters
				cmd.Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = strDeviceName
				If dtLastTimestampUTC Is Nothing Then
					cmd.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = dtLastTimestampUTC
				End If
				If decLastLongitude Is Nothing Then
					cmd.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = decLastLongitude
				End If
				If decLastLatitude Is Nothing Then
					cmd.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = decLastLatitude
				End If

				' Do the update
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update on the caller's open connection with no transaction. DeviceID still comes
	''' from the row.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbPoDDevice.clsRalbetoDrPoDDevice)
		Try
			' Initialise the command text
			Dim strSql As String = "UPDATE [PoDDevice] SET " _
			 & "[DeviceName] = @DeviceName, " _
			 & "[LastTimestampUTC] = @LastTimestampUTC, " _
			 & "[LastLongitude] = @LastLongitude, " _
			 & "[LastLatitude] = @LastLatitude" _
			 & " WHERE [DeviceID] = @DeviceID"

			' Create the database objects
			Using cmd As New SqlCommand(strSql, scConnection)

				' Command timeout (in seconds) - should be > Connection Timeout
				cmd.CommandTimeout = 15

				' Where parameters
				cmd.Parameters.Add("@DeviceID", SqlDbType.Int).Value = drRow(clsRalbetoDbPoDDevice.FieldNameDeviceID)

				' Set parameters
				cmd.Parameters.Add("@DeviceName", SqlDbType.VarChar).Value = drRow(clsRalbetoDbPoDDevice.FieldNameDeviceName)
				cmd.Parameters.Add("@LastTimestampUTC", SqlDbType.DateTime2).Value = drRow(clsRalbetoDbPoDDevice.FieldNameLastTimestampUTC)
				cmd.Parameters.Add("@LastLongitude", SqlDbType.Decimal).Value = drRow(clsRalbetoDbPoDDevice.FieldNameLastLongitude)
				cmd.Parameters.Add("@LastLatitude", SqlDbType.Decimal).Value = drRow(clsRalbetoDbPoDDevice.FieldNameLastLatitude)

				' Do the update
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update on the caller's open connection. The SET clause, the '@' check and the double
	''' wrapping of its error work exactly as in the self-connecting ParamArray overload.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal intDeviceID As Integer, _
			ByVal ParamArray aspParams As SqlParameter())
		Dim aList As New List(Of String)
		Try
			' Build the Set clause
			For Each sp In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				aList.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
			Next
			' Initialise the command text
			Dim strSql As String = "UPDATE [PoDDevice] SET " & _
				String.Join(", ", aList.ToArray) & _
				" WHERE [DeviceID] = @DeviceID"

			' Create the database objects
			Using cmd As New SqlCommand(strSql, scConnection)

				' Command timeout (in seconds) - should be > Connection Timeout
				cmd.CommandTimeout = 15

				' Where parameters
				cmd.Parameters.Add("@DeviceID", SqlDbType.Int).Value = intDeviceID

				' Set parameters
				cmd.Parameters.AddRange(aspParams)

				' Do the update
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbPoDDevice.Update: Error updating record in table ""PoDDevice"": " _
			 & ex.Message, ex)
		End Try
	End Sub

End Class
