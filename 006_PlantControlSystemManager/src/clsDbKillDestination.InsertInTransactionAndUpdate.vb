' Writes rows of the KillDestination SQL Server table through ADO.NET: one insert that takes its
' key value from the caller, and a family of updates keyed on fldKillDestinationID. The update
' overloads differ in where values come from: separate arguments, a clsDrKillDestination row, or
' caller-built SqlParameter objects that choose which columns to set. They also differ in who owns
' the connection: the method opens and closes its own from
' modGlobals.Connection.PcsConnectionString, or it uses a caller-supplied one and leaves it open.
' Only the insert takes a transaction. Every statement is parameterized with a 30-second timeout,
' lets ThreadAbortException through untouched and wraps any other failure in an
' ApplicationException with the original as inner exception.
Imports System.Threading

Partial Friend NotInheritable Class clsDbKillDestination
	
	
	''' <summary>
	''' Inserts one row on the caller's connection and transaction, writing the ID column explicitly
	''' so the key comes from the row and not from the database. The connection must already be open
	''' and the transaction must belong to it. Nothing is opened, committed, rolled back or closed
	''' here, so after a failure the caller decides whether to roll back.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal drRow As clsDrKillDestination)
		Try
			' The column list and the VALUES list are positional: the Nth column receives the Nth
			' @name. Adding a field means inserting it at the same position in both lists and
			' adding a matching parameter below.
			Dim strSql As String = "INSERT INTO [KillDestination] " & _
				"([fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2]) " & _
				"VALUES (@fldKillDestinationID, @fldKillDestinationCode, @fldKillDestinationName, @fldKillDestinationAddress, @fldKillDestinationCity, @fldKillDestinationState, @fldKillDestinationPostcode, @fldKillDestinationTel, @fldKillDestinationActive, @fldKillDestinationFax, @fldKillDestinationEmail, @fldKillDestinationWeb, @fldKillDestinationABN, @fldKillDestinationContact1, @fldKillDestinationContact2)"
			' Passing stTransaction matters once the caller has begun a transaction on
			' scConnection, because SqlClient refuses to run a command on such a connection
			' without it. The Using disposes only the command, never the caller's connection.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' Seconds before the client abandons the statement and throws; that timeout is
				' then wrapped by the catch below like any other failure.
				cmdToExecute.CommandTimeout = 30
				
				' Each value is whatever the row returns for that field-name constant, passed
				' without conversion. DBNull.Value is sent as SQL NULL, and the declared SqlDbType
				' (BigInt for the ID, Bit for Active, VarChar for text) tells SqlClient how to
				' convert the rest.
				cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDestinationID)
				cmdToExecute.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
				cmdToExecute.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationName)
				cmdToExecute.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationAddress)
				cmdToExecute.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCity)
				cmdToExecute.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationState)
				cmdToExecute.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationPostcode)
				cmdToExecute.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationTel)
				cmdToExecute.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDestinationActive)
				cmdToExecute.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationFax)
				cmdToExecute.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationEmail)
				cmdToExecute.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationWeb)
				cmdToExecute.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationABN)
				cmdToExecute.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact1)
				cmdToExecute.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact2)
				
				
				' The affected-row count is discarded; a duplicate key or a constraint violation
				' shows up only as the exception caught below.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			' A thread abort is rethrown as is so it is not buried inside an ApplicationException.
			' This clause must stay before the general Exception clause, which would otherwise
			' match it first.
			Throw
		Catch ex As Exception
			' Any other error is wrapped with the table name and the original message, and the
			' original is kept as InnerException for its stack trace; callers see the prefix
			' clsDbKillDestination.Insert.
			Throw New System.ApplicationException("clsDbKillDestination.Insert: Error inserting record to table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	
	''' <summary>
	''' Overwrites every non-key column of the row whose fldKillDestinationID equals
	''' lngfldKillDestinationID. It uses a connection it opens and closes itself, with no
	''' transaction, so the statement commits on its own. The ID appears only in the WHERE clause,
	''' so this overload cannot change a row's key. If no row has that ID, nothing is updated and no
	''' error is raised.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal lngfldKillDestinationID As Long, _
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
			ByVal strfldKillDestinationContact2 As String)
		Try
			' All fourteen non-key columns are in SET, so a caller changing one field must still
			' pass the current values of the other thirteen or they are overwritten.
			Dim strSql As String = "UPDATE [KillDestination] SET " & _
				"[fldKillDestinationCode] = @fldKillDestinationCode, " & _
				"[fldKillDestinationName] = @fldKillDestinationName, " & _
				"[fldKillDestinationAddress] = @fldKillDestinationAddress, " & _
				"[fldKillDestinationCity] = @fldKillDestinationCity, " & _
				"[fldKillDestinationState] = @fldKillDestinationState, " & _
				"[fldKillDestinationPostcode] = @fldKillDestinationPostcode, " & _
				"[fldKillDestinationTel] = @fldKillDestinationTel, " & _
				"[fldKillDestinationActive] = @fldKillDestinationActive, " & _
				"[fldKillDestinationFax] = @fldKillDestinationFax, " & _
				"[fldKillDestinationEmail] = @fldKillDestinationEmail, " & _
				"[fldKillDestinationWeb] = @fldKillDestinationWeb, " & _
				"[fldKillDestinationABN] = @fldKillDestinationABN, " & _
				"[fldKillDestinationContact1] = @fldKillDestinationContact1, " & _
				"[fldKillDestinationContact2] = @fldKillDestinationContact2 " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID"
			' A new connection per call from the shared connection string. The Using disposes it
			' even when ExecuteNonQuery throws.
			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					
					' SqlClient binds parameters by name, so the order they are added in need not
					' match the SQL text. A string argument that is Nothing leaves the parameter's
					' value null, which SqlClient treats as a parameter not supplied and fails on,
					' so text arguments must not be Nothing.
					cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
					cmdToExecute.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
					cmdToExecute.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
					cmdToExecute.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
					cmdToExecute.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
					cmdToExecute.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
					cmdToExecute.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
					cmdToExecute.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
					cmdToExecute.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
					cmdToExecute.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
					cmdToExecute.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
					cmdToExecute.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
					cmdToExecute.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
					cmdToExecute.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
					cmdToExecute.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2
					
					
					' The count of updated rows is ignored, so a missing ID and a successful
					' update look the same to the caller.
					cmdToExecute.ExecuteNonQuery()
				End Using
				
				' Dispose at End Using would also close the connection. If the execute throws,
				' this line is skipped and Dispose still closes it.
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			' Thread aborts pass through unwrapped, as in the insert.
			Throw
		Catch ex As Exception
			' The wrapped message names the table and keeps the SQL error text, so callers can
			' tell an update failure from an insert failure by the prefix.
			Throw New System.ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	
	''' <summary>
	''' Same full-row update as the argument overload, but every value is read from drRow, including
	''' the ID used in WHERE. Fields that hold DBNull.Value in the row reach the database as NULL.
	''' The WHERE matches whatever ID value the row holds at the time of the call.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal drRow As clsDrKillDestination)
		Try
			Dim strSql As String = "UPDATE [KillDestination] SET " & _
				"[fldKillDestinationCode] = @fldKillDestinationCode, " & _
				"[fldKillDestinationName] = @fldKillDestinationName, " & _
				"[fldKillDestinationAddress] = @fldKillDestinationAddress, " & _
				"[fldKillDestinationCity] = @fldKillDestinationCity, " & _
				"[fldKillDestinationState] = @fldKillDestinationState, " & _
				"[fldKillDestinationPostcode] = @fldKillDestinationPostcode, " & _
				"[fldKillDestinationTel] = @fldKillDestinationTel, " & _
				"[fldKillDestinationActive] = @fldKillDestinationActive, " & _
				"[fldKillDestinationFax] = @fldKillDestinationFax, " & _
				"[fldKillDestinationEmail] = @fldKillDestinationEmail, " & _
				"[fldKillDestinationWeb] = @fldKillDestinationWeb, " & _
				"[fldKillDestinationABN] = @fldKillDestinationABN, " & _
				"[fldKillDestinationContact1] = @fldKillDestinationContact1, " & _
				"[fldKillDestinationContact2] = @fldKillDestinationContact2 " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID"
			' Owns its connection just like the argument overload: opened here, closed before End
			' Using, disposed on any exit.
			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					
					' The field-name constants must match the row's column names. The SqlDbType
					' declared on each parameter decides how the object value from the row is
					' converted.
					cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDestinationID)
					cmdToExecute.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
					cmdToExecute.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationName)
					cmdToExecute.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationAddress)
					cmdToExecute.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCity)
					cmdToExecute.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationState)
					cmdToExecute.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationPostcode)
					cmdToExecute.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationTel)
					cmdToExecute.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDestinationActive)
					cmdToExecute.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationFax)
					cmdToExecute.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationEmail)
					cmdToExecute.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationWeb)
					cmdToExecute.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationABN)
					cmdToExecute.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact1)
					cmdToExecute.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact2)
					
					
					' Zero matching rows is not reported; only SQL or connection errors reach the
					' catch.
					cmdToExecute.ExecuteNonQuery()
				End Using
				
				scConnection.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	
	Friend Shared Sub Update( _
			ByVal lngfldKillDestinationID As Long, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		
		Dim strSql As String
		Dim aslFields As New List(Of String)
		
		Try
			' Builds one assignment per parameter. Example: names @fldKillDestinationName and
			' @fldKillDestinationActive give [fldKillDestinationName] = @fldKillDestinationName
			' and [fldKillDestinationActive] = @fldKillDestinationActive, which the Join below
			' separates with a comma and a space.
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The ApplicationException thrown here is raised inside the Try, so the general
				' catch below wraps it a second time. Callers then see the missing-@ message
				' appended to the update prefix.
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' TrimStart removes every leading @, not just one, so a name such as @@x maps
					' to column [x] while the parameter reference keeps both signs.
					aslFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			
			' With no parameters the SET list is empty, so the server rejects the statement and
			' the error reaches the caller wrapped like any other SQL error. The WHERE always
			' refers to @fldKillDestinationID, which is added separately below.
			strSql = "UPDATE [KillDestination] SET " & String.Join(", ", aslFields.ToArray) & " WHERE [fldKillDestinationID] = @fldKillDestinationID"
			
			Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					
					cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
					' AddRange attaches the caller's SqlParameter objects as given, so their
					' SqlDbType, size and Value are whatever the caller set on them.
					cmdToExecute.Parameters.AddRange(aspParams)
					
					' Runs outside any transaction, so the listed columns commit together as one
					' statement as soon as it succeeds.
					cmdToExecute.ExecuteNonQuery()
				End Using
				
				' Reached only on success; on failure the Using still closes the connection.
				scConnection.Close()
			End Using
			
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	
	''' <summary>
	''' Full-row update like the first argument overload, but on a connection the caller supplies,
	''' which must already be open and is neither opened nor closed here. No transaction is
	''' attached, so this overload only runs on a connection with no pending local transaction;
	''' SqlClient refuses it otherwise.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngfldKillDestinationID As Long, _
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
			ByVal strfldKillDestinationContact2 As String)
		Try
			Dim strSql As String = "UPDATE [KillDestination] SET " & _
				"[fldKillDestinationCode] = @fldKillDestinationCode, " & _
				"[fldKillDestinationName] = @fldKillDestinationName, " & _
				"[fldKillDestinationAddress] = @fldKillDestinationAddress, " & _
				"[fldKillDestinationCity] = @fldKillDestinationCity, " & _
				"[fldKillDestinationState] = @fldKillDestinationState, " & _
				"[fldKillDestinationPostcode] = @fldKillDestinationPostcode, " & _
				"[fldKillDestinationTel] = @fldKillDestinationTel, " & _
				"[fldKillDestinationActive] = @fldKillDestinationActive, " & _
				"[fldKillDestinationFax] = @fldKillDestinationFax, " & _
				"[fldKillDestinationEmail] = @fldKillDestinationEmail, " & _
				"[fldKillDestinationWeb] = @fldKillDestinationWeb, " & _
				"[fldKillDestinationABN] = @fldKillDestinationABN, " & _
				"[fldKillDestinationContact1] = @fldKillDestinationContact1, " & _
				"[fldKillDestinationContact2] = @fldKillDestinationContact2 " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID"
			' The Using disposes only the command; the caller keeps ownership of scConnection and
			' must close it.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				
				' Same null rule as the self-connecting overload: a text argument that is Nothing
				' leaves its parameter unset, and the execute fails.
				cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
				cmdToExecute.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
				cmdToExecute.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
				cmdToExecute.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
				cmdToExecute.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
				cmdToExecute.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
				cmdToExecute.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
				cmdToExecute.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
				cmdToExecute.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
				cmdToExecute.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
				cmdToExecute.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
				cmdToExecute.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
				cmdToExecute.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
				cmdToExecute.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
				cmdToExecute.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2
				
				
				' The row count is discarded here too, so callers cannot tell whether the ID
				' existed.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	
	''' <summary>
	''' Row-based full update on the caller's open connection. It takes its values like the drRow
	''' overload and handles the connection like the previous overload.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal drRow As clsDrKillDestination)
		Try
			Dim strSql As String = "UPDATE [KillDestination] SET " & _
				"[fldKillDestinationCode] = @fldKillDestinationCode, " & _
				"[fldKillDestinationName] = @fldKillDestinationName, " & _
				"[fldKillDestinationAddress] = @fldKillDestinationAddress, " & _
				"[fldKillDestinationCity] = @fldKillDestinationCity, " & _
				"[fldKillDestinationState] = @fldKillDestinationState, " & _
				"[fldKillDestinationPostcode] = @fldKillDestinationPostcode, " & _
				"[fldKillDestinationTel] = @fldKillDestinationTel, " & _
				"[fldKillDestinationActive] = @fldKillDestinationActive, " & _
				"[fldKillDestinationFax] = @fldKillDestinationFax, " & _
				"[fldKillDestinationEmail] = @fldKillDestinationEmail, " & _
				"[fldKillDestinationWeb] = @fldKillDestinationWeb, " & _
				"[fldKillDestinationABN] = @fldKillDestinationABN, " & _
				"[fldKillDestinationContact1] = @fldKillDestinationContact1, " & _
				"[fldKillDestinationContact2] = @fldKillDestinationContact2 " & _
				"WHERE [fldKillDestinationID] = @fldKillDestinationID"
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				
				' The ID read from the row is used only in WHERE, so changing it in the row
				' retargets the update instead of renaming the key.
				cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDestinationID)
				cmdToExecute.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCode)
				cmdToExecute.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationName)
				cmdToExecute.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationAddress)
				cmdToExecute.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationCity)
				cmdToExecute.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationState)
				cmdToExecute.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationPostcode)
				cmdToExecute.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationTel)
				cmdToExecute.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDestinationActive)
				cmdToExecute.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationFax)
				cmdToExecute.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationEmail)
				cmdToExecute.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationWeb)
				cmdToExecute.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationABN)
				cmdToExecute.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact1)
				cmdToExecute.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDestinationContact2)
				
				
				' Runs under whatever state the caller's connection is in; an attempt on a
				' connection with a pending local transaction fails here and is wrapped below.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	
	''' <summary>
	''' Partial update on the caller's open connection. It builds the SET list from the parameter
	''' names exactly as the self-connecting ParamArray overload does, then runs it without a
	''' transaction and leaves the connection open.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngfldKillDestinationID As Long, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		
		Dim strSql As String
		Dim aslFields As New List(Of String)
		
		Try
			' Every name is checked before any SQL is sent, so one bad name rejects the whole call
			' with nothing written.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If (spParam.ParameterName.StartsWith("@") = False) Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					aslFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			
			' One assignment per parameter: three parameters give three comma-separated
			' assignments ahead of the WHERE on @fldKillDestinationID.
			strSql = "UPDATE [KillDestination] SET " & String.Join(", ", aslFields.ToArray) & " WHERE [fldKillDestinationID] = @fldKillDestinationID"
			
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				
				cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
				' The ID parameter is added first, separately from the caller's parameters; the
				' SET list refers only to the names the caller supplied.
				cmdToExecute.Parameters.AddRange(aspParams)
				
				' Executes on the caller's connection. Errors are wrapped below, and the
				' connection stays open for the caller to reuse or close.
				cmdToExecute.ExecuteNonQuery()
			End Using
			
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
End Class
