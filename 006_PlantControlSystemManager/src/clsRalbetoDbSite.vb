' Writes new rows to the SQL Server Site table and exposes the table's column names and SqlDbType
' codes as constants for code that builds or reads Site rows. The overloads differ in three ways:
' where values come from (separate arguments or a clsRalbetoDrSite row), whether SiteID is
' generated by the server or supplied, and who owns the connection. The connection can be the
' class's own, opened from Connection.RalbetoConnectionString; a caller's open connection; or a
' caller's connection plus transaction. Server-generated keys are read back with SELECT @@Identity
' on the same connection straight after the INSERT, so those two commands must stay in that order
' on one session. Failures other than thread aborts surface as ApplicationException, with the
' original error kept as the inner exception.
Option Strict On
Option Explicit On 

Imports System.Data
Partial Friend NotInheritable Class clsRalbetoDbSite

	''' <summary>
	''' Each column name here matches a bracketed identifier in the SQL below and is the key used to
	''' index a clsRalbetoDrSite row. Each name has a paired SqlDbType constant, and the parameter
	''' types hard-coded in the methods agree with these pairs.
	''' </summary>
	Public Const FieldNameSiteID As String = "SiteID"
	Public Const FieldTypeSiteID As SqlDbType = SqlDbType.Int

	Public Const FieldNameName As String = "Name"
	Public Const FieldTypeName As SqlDbType = SqlDbType.NVarChar

	''' <summary>
	''' The endpoint and password columns are declared VarChar (non-Unicode), while Name is
	''' NVarChar, so only Name keeps characters outside the server's code page as given.
	''' </summary>
	Public Const FieldNameSpotlessOrderUploadEndpoint As String = "SpotlessOrderUploadEndpoint"
	Public Const FieldTypeSpotlessOrderUploadEndpoint As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameSpotlessOrderUploadPassword As String = "SpotlessOrderUploadPassword"
	Public Const FieldTypeSpotlessOrderUploadPassword As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameWebOrderUploadEndpoint As String = "WebOrderUploadEndpoint"
	Public Const FieldTypeWebOrderUploadEndpoint As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameWebOrderUploadPassword As String = "WebOrderUploadPassword"
	Public Const FieldTypeWebOrderUploadPassword As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameEnabled As String = "Enabled"
	Public Const FieldTypeEnabled As SqlDbType = SqlDbType.Bit


	''' <summary>
	''' Inserts one Site row from separate values on a connection opened and disposed inside this
	''' call, and returns the SiteID the server generated for it.
	''' </summary>
	Friend Shared Function Insert(ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean) As Integer

		Try
			' SiteID is left out of the column list, so the server assigns it and the value is
			' fetched afterwards with @@Identity.
			Const mstrcInsertCommand As String = "INSERT INTO [Site] ([Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"
			Dim intSiteID As Integer

			Using netConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				netConnection.Open()

				Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, netConnection)
					' Each command may run for at most 15 seconds. A timeout raises a
					' SqlException, which the catch below wraps like any other failure.
					netCommand.CommandTimeout = 15

					netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
					' A Nothing argument becomes DBNull.Value, because a parameter whose Value is
					' Nothing is not sent as SQL NULL. Passing Nothing stores NULL, while passing
					' "" stores an empty string.
					If (strSpotlessOrderUploadEndpoint Is Nothing) Then
						netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
					End If
					If (strSpotlessOrderUploadPassword Is Nothing) Then
						netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
					End If
					If (strWebOrderUploadEndpoint Is Nothing) Then
						netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
					End If
					If (strWebOrderUploadPassword Is Nothing) Then
						netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
					End If
					' The Boolean is sent as a bit: True stores 1 and False stores 0.
					netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

					netCommand.ExecuteNonQuery()
				End Using

				' @@Identity is scoped to the session, so it must run on the same connection as
				' the INSERT; a fresh connection would not see the new key. The server returns it
				' as numeric, which arrives as a Decimal, so if the new row got SiteID 17, CInt
				' turns 17D into 17.
				Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", netConnection)
					netCommand.CommandTimeout = 15
					intSiteID = CInt(netCommand.ExecuteScalar)
				End Using

				' The explicit Close comes before the Using disposal, which would also close the
				' connection, so either path releases it.
				netConnection.Close()
			End Using

			Return intSiteID

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown with its own type instead of being wrapped, so callers
			' and the runtime still see it as an abort.
			Throw

		Catch ex As Exception

			' Every other failure, including SQL errors and connection failures, is rethrown with
			' the method and table named in the message and the original exception attached as
			' InnerException for diagnosis.
			Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Inserts one Site row with a caller-chosen SiteID on its own connection and returns nothing,
	''' since the key is already known to the caller.
	''' </summary>
	Friend Shared Sub Insert(ByVal intSiteID As Integer, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean)

		Try
			' SiteID is in the column list here, with IDENTITY_INSERT switched on around the
			' insert. A rejected key surfaces as the ApplicationException.
			Const mstrcInsertCommand As String = "SET IDENTITY_INSERT [Site] ON; INSERT INTO [Site] ([SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@SiteID, @Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled); SET IDENTITY_INSERT [Site] OFF"

			Using netConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				netConnection.Open()

				' The SET statements and the INSERT travel as one batch on one command, so the
				' identity setting is in force for the INSERT in the same session.
				Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, netConnection)
					netCommand.CommandTimeout = 15

					' intSiteID goes into the identity column as given. A SiteID that already
					' exists is rejected by the server if the column is a key, and that error is
					' wrapped below.
					netCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
					netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
					If (strSpotlessOrderUploadEndpoint Is Nothing) Then
						netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
					End If
					If (strSpotlessOrderUploadPassword Is Nothing) Then
						netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
					End If
					If (strWebOrderUploadEndpoint Is Nothing) Then
						netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
					End If
					If (strWebOrderUploadPassword Is Nothing) Then
						netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
					Else
						netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
					End If
					netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

					netCommand.ExecuteNonQuery()
				End Using

				' The session, and with it the IDENTITY_INSERT setting, ends for this call when
				' the connection is disposed here.
				netConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Inserts the values held in a clsRalbetoDrSite row with a server-generated key, then writes
	''' that key back into the same row's SiteID field.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrSite)

		Try
			Const mstrcInsertCommand As String = "INSERT INTO [Site] ([Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"

			Using netConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				netConnection.Open()

				Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, netConnection)
					netCommand.CommandTimeout = 15

					' Values are copied from the row without Nothing checks; whatever the row's
					' indexer returns for each column name is sent as the parameter value.
					netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
					netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

					netCommand.ExecuteNonQuery()
				End Using

				Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", netConnection)
					netCommand.CommandTimeout = 15
					' The raw ExecuteScalar result (a Decimal from @@Identity) is assigned to the
					' row without CInt, so converting it to the SiteID column's type is left to
					' the row. A row passed in with SiteID 0 comes back holding the new key, for
					' example 17.
					drRow(FieldNameSiteID) = netCommand.ExecuteScalar
				End Using

				netConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.InsertAutoKeys: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Inserts a clsRalbetoDrSite row using the SiteID already stored in it, switching
	''' IDENTITY_INSERT on and off around the insert in the same batch, as the separate-value
	''' overload does.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrSite)

		Try
			Const mstrcInsertCommand As String = "SET IDENTITY_INSERT [Site] ON; INSERT INTO [Site] ([SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@SiteID, @Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled); SET IDENTITY_INSERT [Site] OFF"

			Using netConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
				netConnection.Open()

				Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, netConnection)
					netCommand.CommandTimeout = 15

					' The row's SiteID value is sent as an Int parameter. The row must already
					' carry the wanted key, since nothing is read back afterwards.
					netCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
					netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
					netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

					netCommand.ExecuteNonQuery()
				End Using

				netConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Same insert and identity read-back as the first overload, but on a connection owned by the
	''' caller. The connection must already be open, and it is neither opened nor closed here, so
	''' the caller can run several inserts on one session.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean) As Integer

		Try
			Const mstrcInsertCommand As String = "INSERT INTO [Site] ([Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"
			Dim intSiteID As Integer

			' Only the commands are disposed here; scConnection stays open for the caller after
			' the method returns or throws.
			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, scConnection)
				netCommand.CommandTimeout = 15

				netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				If (strSpotlessOrderUploadEndpoint Is Nothing) Then
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
				End If
				If (strSpotlessOrderUploadPassword Is Nothing) Then
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
				End If
				If (strWebOrderUploadEndpoint Is Nothing) Then
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
				End If
				If (strWebOrderUploadPassword Is Nothing) Then
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
				End If
				netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

				netCommand.ExecuteNonQuery()
			End Using

			' The identity read must follow the INSERT on scConnection. Another insert into an
			' identity table on that session in between would change what @@Identity returns.
			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				netCommand.CommandTimeout = 15
				intSiteID = CInt(netCommand.ExecuteScalar)
			End Using

			' The key is returned while the caller's connection remains open.
			Return intSiteID

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Inserts with an explicit SiteID on the caller's connection. Unlike the self-contained
	''' overload, this batch does not toggle IDENTITY_INSERT, so the session state of scConnection
	''' decides whether the server accepts the explicit key.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intSiteID As Integer, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean)

		Try
			' SiteID is in the column list, so the server takes the supplied key instead of
			' generating one.
			Const mstrcInsertCommand As String = "INSERT INTO [Site] ([SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@SiteID, @Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"

			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, scConnection)
				netCommand.CommandTimeout = 15

				netCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = intSiteID
				netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				If (strSpotlessOrderUploadEndpoint Is Nothing) Then
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
				End If
				If (strSpotlessOrderUploadPassword Is Nothing) Then
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
				End If
				If (strWebOrderUploadEndpoint Is Nothing) Then
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
				End If
				If (strWebOrderUploadPassword Is Nothing) Then
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
				End If
				netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

				netCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Row-based insert with a generated key on the caller's open connection. The new SiteID is
	''' stored back into drRow, and the connection is left open.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrSite)

		Try
			Const mstrcInsertCommand As String = "INSERT INTO [Site] ([Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"

			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, scConnection)
				netCommand.CommandTimeout = 15

				netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
				netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
				netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
				netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
				netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
				netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

				netCommand.ExecuteNonQuery()
			End Using

			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				netCommand.CommandTimeout = 15
				' The Decimal from @@Identity is stored into the row as returned, as in the
				' self-contained InsertAutoKeys.
				drRow(FieldNameSiteID) = netCommand.ExecuteScalar
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.InsertAutoKeys: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Row-based insert with the row's own SiteID on the caller's connection. IDENTITY_INSERT is
	''' not set here, so acceptance of the explicit key depends on the caller's session state.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrSite)

		Try
			' The statement is a single INSERT with no SET statements around it.
			Const mstrcInsertCommand As String = "INSERT INTO [Site] ([SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@SiteID, @Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"

			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, scConnection)
				netCommand.CommandTimeout = 15

				netCommand.Parameters.Add("@SiteID", SqlDbType.Int).Value = drRow(FieldNameSiteID)
				netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
				netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadEndpoint)
				netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameSpotlessOrderUploadPassword)
				netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadEndpoint)
				netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = drRow(FieldNameWebOrderUploadPassword)
				netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = drRow(FieldNameEnabled)

				netCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Inserts with a generated key inside the caller's transaction on the caller's connection and
	''' returns the new SiteID. The insert becomes permanent only if the caller commits; after a
	''' rollback, the returned key names a row that no longer exists.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strName As String, ByVal strSpotlessOrderUploadEndpoint As String, ByVal strSpotlessOrderUploadPassword As String, ByVal strWebOrderUploadEndpoint As String, ByVal strWebOrderUploadPassword As String, ByVal blnEnabled As Boolean) As Integer

		Try
			Const mstrcInsertCommand As String = "INSERT INTO [Site] ([Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled]) VALUES (@Name, @SpotlessOrderUploadEndpoint, @SpotlessOrderUploadPassword, @WebOrderUploadEndpoint, @WebOrderUploadPassword, @Enabled)"
			Dim intSiteID As Integer

			' The command is bound to stTransaction because SqlClient rejects a command on a
			' connection with a pending local transaction unless that transaction is attached to
			' the command.
			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(mstrcInsertCommand, scConnection, stTransaction)
				netCommand.CommandTimeout = 15

				netCommand.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				If (strSpotlessOrderUploadEndpoint Is Nothing) Then
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@SpotlessOrderUploadEndpoint", SqlDbType.VarChar).Value = strSpotlessOrderUploadEndpoint
				End If
				If (strSpotlessOrderUploadPassword Is Nothing) Then
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@SpotlessOrderUploadPassword", SqlDbType.VarChar).Value = strSpotlessOrderUploadPassword
				End If
				If (strWebOrderUploadEndpoint Is Nothing) Then
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@WebOrderUploadEndpoint", SqlDbType.VarChar).Value = strWebOrderUploadEndpoint
				End If
				If (strWebOrderUploadPassword Is Nothing) Then
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					netCommand.Parameters.Add("@WebOrderUploadPassword", SqlDbType.VarChar).Value = strWebOrderUploadPassword
				End If
				netCommand.Parameters.Add("@Enabled", SqlDbType.Bit).Value = blnEnabled

				netCommand.ExecuteNonQuery()
			End Using

			' The identity query must be enlisted in the same transaction for the same reason, and
			' it runs on the same session so @@Identity sees the INSERT just made.
			Using netCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				netCommand.CommandTimeout = 15
				intSiteID = CInt(netCommand.ExecuteScalar)
			End Using

			' The caller owns both the connection and the transaction, so neither is committed,
			' rolled back nor closed here, even when the catch below wraps an error.
			Return intSiteID

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception

			Throw New ApplicationException("clsRalbetoDbSite.Insert: Error inserting record to table ""Site"": " & ex.Message, ex)

		End Try

	End Function

End Class
