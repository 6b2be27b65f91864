' Inserts one row into the Operator table using a fixed parameterized INSERT statement. The six
' methods come in three pairs that differ in who owns the connection: the first pair opens and
' closes its own connection from Connection.PcsConnectionString, the second uses an open
' connection from the caller, and the third also enlists the command in the caller's transaction.
' In each pair, Insert takes every column as a typed argument and turns Nothing or an empty
' Nullable into DBNull, while InsertManualKeys copies every column from a clsDrOperator row by the
' field-name constants. Every method lets ThreadAbortException pass unchanged and wraps any other
' failure in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperator

	''' <summary>
	''' Each column has a name constant and a SqlDbType constant. InsertManualKeys uses the name
	''' constants as keys into a clsDrOperator row. The Parameters.Add calls write their SqlDbType
	''' values out directly, so any change to a column type has to be made both here and in those
	''' calls.
	''' </summary>
	Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
	Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

	Public Const FieldNamefldOperatorName As String = "fldOperatorName"
	Public Const FieldTypefldOperatorName As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldOperatorPassword As String = "fldOperatorPassword"
	Public Const FieldTypefldOperatorPassword As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldOperatorMaster As String = "fldOperatorMaster"
	Public Const FieldTypefldOperatorMaster As SqlDbType = SqlDbType.Bit

	Public Const FieldNamefldOperatorActive As String = "fldOperatorActive"
	Public Const FieldTypefldOperatorActive As SqlDbType = SqlDbType.Bit

	Public Const FieldNamefldOperatorDomainUser As String = "fldOperatorDomainUser"
	Public Const FieldTypefldOperatorDomainUser As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldOperatorMSAGraderCode As String = "fldOperatorMSAGraderCode"
	Public Const FieldTypefldOperatorMSAGraderCode As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldOperatorDomainIdentifier As String = "fldOperatorDomainIdentifier"
	Public Const FieldTypefldOperatorDomainIdentifier As SqlDbType = SqlDbType.VarChar

	Public Const FieldNamefldOperatorTimeoutMinutes As String = "fldOperatorTimeoutMinutes"
	Public Const FieldTypefldOperatorTimeoutMinutes As SqlDbType = SqlDbType.Int

	''' <summary>
	''' This column name has no fld prefix, unlike the others. The constant, the SQL column list and
	''' the parameter name all use this spelling, so all three must change together if it is
	''' renamed.
	''' </summary>
	Public Const FieldNameOperatorPreviledge As String = "OperatorPreviledge"
	Public Const FieldTypeOperatorPreviledge As SqlDbType = SqlDbType.UniqueIdentifier

	#Region "Insert"

	''' <summary>
	''' Opens its own connection, so the insert commits by itself and cannot be grouped with other
	''' work. The caller supplies the key in shtfldOperatorCode; being Int16, it can only be in the
	''' range -32768 to 32767. Of the string arguments, only the name is passed through without a
	''' Nothing-to-DBNull check.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal shtfldOperatorCode As Int16, _
				ByVal strfldOperatorName As String, _
				ByVal strfldOperatorPassword As String, _
				ByVal blnfldOperatorMaster As Boolean, _
				ByVal blnfldOperatorActive As Boolean, _
				ByVal strfldOperatorDomainUser As String, _
				ByVal strfldOperatorMSAGraderCode As String, _
				ByVal strfldOperatorDomainIdentifier As String, _
				ByVal intfldOperatorTimeoutMinutes As Nullable(Of Integer), _
				ByVal guidOperatorPreviledge As Nullable(Of Guid) _
				)

		Try

			' The SQL text is a compile-time constant and every value reaches the server only as a
			' parameter, so argument contents are never spliced into the statement. SqlClient
			' binds parameters by name, so each @name here must exactly match a Parameters.Add
			' name below.
			Const cmdText As String = "" _
				& "INSERT INTO [Operator] " _
				& "([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge]) " _
				& "VALUES " _
				& "(@fldOperatorCode, @fldOperatorName, @fldOperatorPassword, @fldOperatorMaster, @fldOperatorActive, @fldOperatorDomainUser, @fldOperatorMSAGraderCode, @fldOperatorDomainIdentifier, @fldOperatorTimeoutMinutes, @OperatorPreviledge)" _
			& ""

			' The Using block disposes the connection even when ExecuteNonQuery throws, so a
			' failed insert does not leave the connection open.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(cmdText, scConnection)
					' Sets a 30-second limit for the statement. This is the same value used by all
					' six methods.
					cmd.CommandTimeout = 30
					cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					cmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = strfldOperatorName
					' Only a Nothing reference becomes SQL NULL. Any other string, including a
					' zero-length one, is stored as given.
					If strfldOperatorPassword Is Nothing Then
						cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = strfldOperatorPassword
					End If
					cmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = blnfldOperatorMaster
					cmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = blnfldOperatorActive
					If strfldOperatorDomainUser Is Nothing Then
						cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = strfldOperatorDomainUser
					End If
					If strfldOperatorMSAGraderCode Is Nothing Then
						cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = strfldOperatorMSAGraderCode
					End If
					If strfldOperatorDomainIdentifier Is Nothing Then
						cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = strfldOperatorDomainIdentifier
					End If
					' The Nullable is checked with HasValue. For example, Nothing stores NULL and
					' 15 stores 15.
					If Not intfldOperatorTimeoutMinutes.HasValue Then
						cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = intfldOperatorTimeoutMinutes
					End If
					' Follows the same rule as the timeout: no value gives NULL, otherwise the
					' Guid is stored.
					If Not guidOperatorPreviledge.HasValue Then
						cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = DBNull.Value
					Else
						cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = guidOperatorPreviledge
					End If
					' The affected-row count that ExecuteNonQuery returns is discarded. A
					' duplicate key or a constraint failure shows up as an exception instead,
					' which is caught below.
					cmd.ExecuteNonQuery()
				End Using
				' Closes the connection on the success path. End Using then disposes it on every
				' path.
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown as it is, so abort handling higher up sees the original exception type and
			' not an ApplicationException.
			Throw

		Catch ex As Exception
			' Any other failure, such as a SqlException from a key violation, is wrapped. The
			' server's message is added to the text, and the original exception is kept as
			' InnerException for diagnosis.
			Throw New ApplicationException("clsDbOperator.Insert: Error inserting record to table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Copies the values from the row exactly as its indexer returns them, with no
	''' Nothing-to-DBNull mapping. A null column therefore has to be held in the row as a value
	''' SqlClient accepts. The key is also taken from the row rather than generated.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrOperator)

		Try

			Const cmdText As String = "" _
				& "INSERT INTO [Operator] " _
				& "([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge]) " _
				& "VALUES " _
				& "(@fldOperatorCode, @fldOperatorName, @fldOperatorPassword, @fldOperatorMaster, @fldOperatorActive, @fldOperatorDomainUser, @fldOperatorMSAGraderCode, @fldOperatorDomainIdentifier, @fldOperatorTimeoutMinutes, @OperatorPreviledge)" _
			& ""

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(cmdText, scConnection)
					cmd.CommandTimeout = 30
					' Each lookup uses the matching FieldName constant. A row that lacks one of
					' these columns will fail here, before anything reaches the server.
					cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					cmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorName)
					cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorPassword)
					cmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorMaster)
					cmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorActive)
					cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainUser)
					cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorMSAGraderCode)
					cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainIdentifier)
					cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = drRow(FieldNamefldOperatorTimeoutMinutes)
					cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorPreviledge)
					cmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Uses the same message text as Insert, so the stack trace is what shows which method
			' failed.
			Throw New ApplicationException("clsDbOperator.Insert: Error inserting record to table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The caller owns the connection, and it must already be open. This method neither opens nor
	''' closes it, so several calls can share one connection. If the caller has a local transaction
	''' pending on that connection, use the overload that takes the transaction. SqlClient refuses
	''' to run a command that is not enlisted in it.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal scConnection As SqlConnection, _
				ByVal shtfldOperatorCode As Int16, _
				ByVal strfldOperatorName As String, _
				ByVal strfldOperatorPassword As String, _
				ByVal blnfldOperatorMaster As Boolean, _
				ByVal blnfldOperatorActive As Boolean, _
				ByVal strfldOperatorDomainUser As String, _
				ByVal strfldOperatorMSAGraderCode As String, _
				ByVal strfldOperatorDomainIdentifier As String, _
				ByVal intfldOperatorTimeoutMinutes As Nullable(Of Integer), _
				ByVal guidOperatorPreviledge As Nullable(Of Guid) _
				)

		Try

			Const cmdText As String = "" _
				& "INSERT INTO [Operator] " _
				& "([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge]) " _
				& "VALUES " _
				& "(@fldOperatorCode, @fldOperatorName, @fldOperatorPassword, @fldOperatorMaster, @fldOperatorActive, @fldOperatorDomainUser, @fldOperatorMSAGraderCode, @fldOperatorDomainIdentifier, @fldOperatorTimeoutMinutes, @OperatorPreviledge)" _
			& ""

			' Only the command is disposed here. The connection stays open for the caller to
			' reuse.
			Using cmd As New SqlCommand(cmdText, scConnection)
				cmd.CommandTimeout = 30
				cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				cmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = strfldOperatorName
				' The null rules match the self-contained Insert: Nothing strings and empty
				' Nullables become DBNull, and the name is passed through directly.
				If strfldOperatorPassword Is Nothing Then
					cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = strfldOperatorPassword
				End If
				cmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = blnfldOperatorMaster
				cmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = blnfldOperatorActive
				If strfldOperatorDomainUser Is Nothing Then
					cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = strfldOperatorDomainUser
				End If
				If strfldOperatorMSAGraderCode Is Nothing Then
					cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = strfldOperatorMSAGraderCode
				End If
				If strfldOperatorDomainIdentifier Is Nothing Then
					cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = strfldOperatorDomainIdentifier
				End If
				If Not intfldOperatorTimeoutMinutes.HasValue Then
					cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = intfldOperatorTimeoutMinutes
				End If
				If Not guidOperatorPreviledge.HasValue Then
					cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = guidOperatorPreviledge
				End If
				' With no transaction attached, the row commits as soon as this statement
				' succeeds.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The wrapper leaves the caller's connection open, so the caller must still close or
			' reuse it after catching.
			Throw New ApplicationException("clsDbOperator.Insert: Error inserting record to table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' This is the row-based version on a caller-owned open connection. The connection stays open
	''' afterwards, and no value from the row is changed or mapped to DBNull.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrOperator)

		Try

			Const cmdText As String = "" _
				& "INSERT INTO [Operator] " _
				& "([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge]) " _
				& "VALUES " _
				& "(@fldOperatorCode, @fldOperatorName, @fldOperatorPassword, @fldOperatorMaster, @fldOperatorActive, @fldOperatorDomainUser, @fldOperatorMSAGraderCode, @fldOperatorDomainIdentifier, @fldOperatorTimeoutMinutes, @OperatorPreviledge)" _
			& ""

			Using cmd As New SqlCommand(cmdText, scConnection)
				cmd.CommandTimeout = 30
				' The columns are read in the same order as the SQL column list, though binding is
				' by parameter name and not by position.
				cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				cmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorName)
				cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorPassword)
				cmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorMaster)
				cmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorActive)
				cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainUser)
				cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorMSAGraderCode)
				cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainIdentifier)
				cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = drRow(FieldNamefldOperatorTimeoutMinutes)
				cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorPreviledge)
				' The insert commits by itself unless the caller's connection has other state.
				' Nothing in this method starts or ends a transaction.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.Insert: Error inserting record to table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Runs inside the caller's transaction, so the row becomes permanent only when the caller
	''' commits. It is discarded if the caller rolls back. stTransaction must belong to
	''' scConnection.
	''' </summary>
	Friend Shared Sub Insert( _
				ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal shtfldOperatorCode As Int16, _
				ByVal strfldOperatorName As String, _
				ByVal strfldOperatorPassword As String, _
				ByVal blnfldOperatorMaster As Boolean, _
				ByVal blnfldOperatorActive As Boolean, _
				ByVal strfldOperatorDomainUser As String, _
				ByVal strfldOperatorMSAGraderCode As String, _
				ByVal strfldOperatorDomainIdentifier As String, _
				ByVal intfldOperatorTimeoutMinutes As Nullable(Of Integer), _
				ByVal guidOperatorPreviledge As Nullable(Of Guid) _
				)

		Try

			Const cmdText As String = "" _
				& "INSERT INTO [Operator] " _
				& "([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge]) " _
				& "VALUES " _
				& "(@fldOperatorCode, @fldOperatorName, @fldOperatorPassword, @fldOperatorMaster, @fldOperatorActive, @fldOperatorDomainUser, @fldOperatorMSAGraderCode, @fldOperatorDomainIdentifier, @fldOperatorTimeoutMinutes, @OperatorPreviledge)" _
			& ""

			' The three-argument constructor attaches the transaction to the command. Without it,
			' SqlClient would reject the command on a connection that has a pending local
			' transaction.
			Using cmd As New SqlCommand(cmdText, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				cmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = strfldOperatorName
				' The null rules are the same as in the other Insert overloads, so a given
				' argument value gives the same stored value whichever overload is called.
				If strfldOperatorPassword Is Nothing Then
					cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = strfldOperatorPassword
				End If
				cmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = blnfldOperatorMaster
				cmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = blnfldOperatorActive
				If strfldOperatorDomainUser Is Nothing Then
					cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = strfldOperatorDomainUser
				End If
				If strfldOperatorMSAGraderCode Is Nothing Then
					cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = strfldOperatorMSAGraderCode
				End If
				If strfldOperatorDomainIdentifier Is Nothing Then
					cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = strfldOperatorDomainIdentifier
				End If
				If Not intfldOperatorTimeoutMinutes.HasValue Then
					cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = intfldOperatorTimeoutMinutes
				End If
				If Not guidOperatorPreviledge.HasValue Then
					cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = guidOperatorPreviledge
				End If
				' Success here only makes the row visible inside the transaction. Other
				' connections may not see it until the caller commits.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The exception is wrapped but nothing is rolled back here. The caller decides whether
			' to roll back the whole transaction or carry on.
			Throw New ApplicationException("clsDbOperator.Insert: Error inserting record to table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' This is the row-based version inside the caller's transaction. It combines the by-name row
	''' copy of the other InsertManualKeys overloads with the commit and rollback ownership of the
	''' transactional Insert.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrOperator)

		Try

			Const cmdText As String = "" _
				& "INSERT INTO [Operator] " _
				& "([fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge]) " _
				& "VALUES " _
				& "(@fldOperatorCode, @fldOperatorName, @fldOperatorPassword, @fldOperatorMaster, @fldOperatorActive, @fldOperatorDomainUser, @fldOperatorMSAGraderCode, @fldOperatorDomainIdentifier, @fldOperatorTimeoutMinutes, @OperatorPreviledge)" _
			& ""

			' The transaction is attached here just as in the transactional Insert. The connection
			' and the transaction must match, or SqlClient throws before the statement runs.
			Using cmd As New SqlCommand(cmdText, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
				cmd.Parameters.Add("@fldOperatorName", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorName)
				cmd.Parameters.Add("@fldOperatorPassword", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorPassword)
				cmd.Parameters.Add("@fldOperatorMaster", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorMaster)
				cmd.Parameters.Add("@fldOperatorActive", SqlDbType.Bit).Value = drRow(FieldNamefldOperatorActive)
				cmd.Parameters.Add("@fldOperatorDomainUser", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainUser)
				cmd.Parameters.Add("@fldOperatorMSAGraderCode", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorMSAGraderCode)
				cmd.Parameters.Add("@fldOperatorDomainIdentifier", SqlDbType.VarChar).Value = drRow(FieldNamefldOperatorDomainIdentifier)
				cmd.Parameters.Add("@fldOperatorTimeoutMinutes", SqlDbType.Int).Value = drRow(FieldNamefldOperatorTimeoutMinutes)
				cmd.Parameters.Add("@OperatorPreviledge", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameOperatorPreviledge)
				' The returned row count is discarded. A failed insert reaches the caller only as
				' the wrapped exception below.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The transaction stays open after this exception, and the caller must still commit it
			' or roll it back.
			Throw New ApplicationException("clsDbOperator.Insert: Error inserting record to table ""Operator"": " & ex.Message, ex)

		End Try

	End Sub

	#End Region

End Class
