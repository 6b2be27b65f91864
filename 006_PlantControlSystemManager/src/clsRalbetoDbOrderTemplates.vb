' Writes rows of the OrderTemplates table through parameterised INSERT and UPDATE statements, in
' three connection modes: a private connection opened and closed per call, a caller-supplied open
' connection, or a caller-supplied connection plus its transaction. Insert overloads either let
' the server assign OrderTemplateID and read it back with SELECT @@Identity on the same
' connection, or write an explicit ID given by the caller. Row-based overloads take values from a
' clsRalbetoDrOrderTemplates by the field-name constants below. Every method wraps failures in an
' ApplicationException that keeps the original as its inner exception, except
' ThreadAbortException, which passes through unwrapped.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplates

#Region "Field Definitions"

	''' <summary>
	''' Each name constant is the key used with drRow.Item in the row-based overloads and equals a
	''' column name of the table. Each type constant records the SqlDbType the commands give the
	''' matching parameter. The SQL strings spell the column names out literally rather than using
	''' these constants, so renaming a column means changing both.
	''' </summary>
	Public Const FieldNameOrderTemplateID As String = "OrderTemplateID"
	Public Const FieldTypeOrderTemplateID As SqlDbType = SqlDbType.Int

	Public Const FieldNameOrderTemplateActive As String = "OrderTemplateActive"
	Public Const FieldTypeOrderTemplateActive As SqlDbType = SqlDbType.Bit

	Public Const FieldNameOrderTemplateDescription As String = "OrderTemplateDescription"
	Public Const FieldTypeOrderTemplateDescription As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameCompanyID As String = "CompanyID"
	Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.Int

#End Region

#Region "Insert / Update"

	Friend Overloads Shared Function Insert(ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer) As Integer
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(SQL, scConnection)
					' Fifteen seconds, half the SqlCommand default of 30, limits how long a call
					' can block on a busy or locked table before it fails.
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
					scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					scCommand.ExecuteNonQuery()
				End Using
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					' @@Identity comes back as a numeric value, which CType narrows to Integer, so
					' 42D becomes 42. Assigning to the function name sets the return value.
					Insert = CType(scCommand.ExecuteScalar(), Integer)
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			' This handler comes before the general Exception handler so that a thread abort is
			' rethrown as it is rather than wrapped. The order of these Catch blocks matters.
			Throw
		Catch ex As Exception
			' The method and table name are put in front of the original message, and the original
			' exception is kept as InnerException so its stack trace is not lost.
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a row with an OrderTemplateID chosen by the caller, on a private connection. Nothing
	''' is returned because the ID is already known.
	''' </summary>
	Friend Overloads Shared Sub Insert(ByVal intOrderTemplateID As Integer, ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer)
		Try
			' SQL Server accepts an explicit value in an identity column only while
			' IDENTITY_INSERT is ON, and only one table per session may have it ON. The batch
			' therefore switches it off again at the end, and all three statements run as one
			' command on one connection.
			Const SQL As String = "SET IDENTITY_INSERT [OrderTemplates] ON; INSERT INTO [OrderTemplates] ([OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateID, @OrderTemplateActive, @OrderTemplateDescription, @CompanyID); SET IDENTITY_INSERT [OrderTemplates] OFF"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(SQL, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
					scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
					scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based form of the auto-ID Insert. It reads the three non-key values from drRow and
	''' writes the generated ID back into drRow's OrderTemplateID item, so the caller's row holds
	''' the key afterwards.
	''' </summary>
	Friend Overloads Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrOrderTemplates)
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(SQL, scConnection)
					scCommand.CommandTimeout = 15
					' Row values go into the parameters as they are stored. If the row holds
					' DBNull for a column, the parameter carries SQL NULL instead of being
					' converted.
					scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderTemplateActive)
					scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderTemplateDescription)
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
					scCommand.ExecuteNonQuery()
				End Using
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					' Unlike the Integer-returning overloads, the scalar is stored without
					' conversion, so the row item receives the type that ExecuteScalar returns for
					' @@Identity.
					drRow.Item(FieldNameOrderTemplateID) = scCommand.ExecuteScalar()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.InsertAutoKeys: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based form of the explicit-ID Insert. OrderTemplateID is taken from drRow, so the row
	''' must already hold the key to be written. The same IDENTITY_INSERT batch is used.
	''' </summary>
	Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrOrderTemplates)
		Try
			Const SQL As String = "SET IDENTITY_INSERT [OrderTemplates] ON; INSERT INTO [OrderTemplates] ([OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateID, @OrderTemplateActive, @OrderTemplateDescription, @CompanyID); SET IDENTITY_INSERT [OrderTemplates] OFF"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(SQL, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderTemplateID)
					scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderTemplateActive)
					scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderTemplateDescription)
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Works like the first Insert, but on the caller's connection, which must already be open.
	''' This method neither opens nor closes it, so the caller controls its lifetime and can run
	''' several inserts on one connection.
	''' </summary>
	Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer) As Integer
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scCommand As New SqlCommand(SQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
				scCommand.ExecuteNonQuery()
			End Using
			' Runs on the caller's connection so that @@Identity reflects the INSERT just executed
			' on it.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 15
				Insert = CType(scCommand.ExecuteScalar(), Integer)
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-ID insert on the caller's open connection.
	''' </summary>
	Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer)
		Try
			' Unlike the self-connecting explicit-ID overload, this SQL does not switch
			' IDENTITY_INSERT. The server accepts the explicit OrderTemplateID only if
			' IDENTITY_INSERT is already ON for OrderTemplates on this connection.
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateID, @OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scCommand As New SqlCommand(SQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
				scCommand.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-ID insert on the caller's open connection. As in the other auto-key methods,
	''' the generated ID is written back into drRow.
	''' </summary>
	Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrOrderTemplates)
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scCommand As New SqlCommand(SQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderTemplateActive)
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderTemplateDescription)
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
				scCommand.ExecuteNonQuery()
			End Using
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 15
				drRow.Item(FieldNameOrderTemplateID) = scCommand.ExecuteScalar()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.InsertAutoKeys: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-ID insert on the caller's open connection. IDENTITY_INSERT must already
	''' be ON for OrderTemplates on this connection, as with the other caller-connection explicit-ID
	''' insert.
	''' </summary>
	Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrOrderTemplates)
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateID, @OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scCommand As New SqlCommand(SQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderTemplateID)
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderTemplateActive)
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderTemplateDescription)
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Auto-ID insert enlisted in the caller's transaction on its open connection. The new row
	''' lasts only if the caller commits.
	''' </summary>
	Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer) As Integer
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			' The transaction is passed to the command because SqlCommand refuses to run on a
			' connection with a pending local transaction unless the command's Transaction is set
			' to that transaction.
			Using scCommand As New SqlCommand(SQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
				scCommand.ExecuteNonQuery()
			End Using
			' The identity query gets the same transaction for the same reason. Without it the
			' read would fail even though the INSERT succeeded.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Insert = CType(scCommand.ExecuteScalar(), Integer)
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-ID insert in the caller's transaction. As with the non-transactional
	''' caller-connection form, IDENTITY_INSERT must already be ON on this connection.
	''' </summary>
	Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer)
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateID, @OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scCommand As New SqlCommand(SQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
				scCommand.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-ID insert in the caller's transaction. If the caller later rolls back, drRow
	''' keeps the ID written here even though the row no longer exists in the table.
	''' </summary>
	Friend Overloads Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrOrderTemplates)
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scCommand As New SqlCommand(SQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderTemplateActive)
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderTemplateDescription)
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
				scCommand.ExecuteNonQuery()
			End Using
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' The identity is written into the row before the caller commits or rolls back.
				drRow.Item(FieldNameOrderTemplateID) = scCommand.ExecuteScalar()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.InsertAutoKeys: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-ID insert in the caller's transaction, with the same precondition that
	''' IDENTITY_INSERT is already ON on the connection.
	''' </summary>
	Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrOrderTemplates)
		Try
			Const SQL As String = "INSERT INTO [OrderTemplates] ([OrderTemplateID], [OrderTemplateActive], [OrderTemplateDescription], [CompanyID]) VALUES (@OrderTemplateID, @OrderTemplateActive, @OrderTemplateDescription, @CompanyID)"
			Using scCommand As New SqlCommand(SQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderTemplateID)
				scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderTemplateActive)
				scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderTemplateDescription)
				scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Insert: Error inserting record to table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites all three non-key columns of the row whose OrderTemplateID matches, on a private
	''' connection.
	''' </summary>
	Friend Shared Sub Update(ByVal intOrderTemplateID As Integer, ByVal blnOrderTemplateActive As Boolean, ByVal strOrderTemplateDescription As String, ByVal intCompanyID As Integer)
		Try
			Const SQL As String = "UPDATE [OrderTemplates] SET [OrderTemplateActive] = @OrderTemplateActive, [OrderTemplateDescription] = @OrderTemplateDescription, [CompanyID] = @CompanyID WHERE [OrderTemplateID] = @OrderTemplateID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(SQL, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
					scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = blnOrderTemplateActive
					scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = strOrderTemplateDescription
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
					' The affected-row count is discarded, so an ID with no matching row completes
					' without error and changes nothing.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' The same full update, with the key and values taken from drRow. The WHERE clause uses the
	''' row's current OrderTemplateID item, so changing that item points the update at a different
	''' record.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsRalbetoDrOrderTemplates)
		Try
			Const SQL As String = "UPDATE [OrderTemplates] SET [OrderTemplateActive] = @OrderTemplateActive, [OrderTemplateDescription] = @OrderTemplateDescription, [CompanyID] = @CompanyID WHERE [OrderTemplateID] = @OrderTemplateID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(SQL, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = drRow.Item(FieldNameOrderTemplateID)
					scCommand.Parameters.Add("@OrderTemplateActive", SqlDbType.Bit).Value = drRow.Item(FieldNameOrderTemplateActive)
					scCommand.Parameters.Add("@OrderTemplateDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameOrderTemplateDescription)
					scCommand.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(ByVal intOrderTemplateID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSQL As String
		Dim alstrColumns As New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				' The same name serves as both the column reference (after stripping) and the
				' placeholder. Without the "@", the SET clause would compare the column to a bare
				' identifier, not a parameter. The check rejects such a name before any connection
				' is opened, and the surrounding Try wraps the error like any other.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' TrimStart removes every leading "@", so "@@Foo" would map to column [Foo] while
				' "@@Foo" stays as the placeholder.
				alstrColumns.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With an empty ParamArray the SET list is empty and the statement is not valid SQL.
			' The server's error then comes back wrapped in an ApplicationException.
			strSQL = "UPDATE [OrderTemplates] SET " & String.Join(", ", alstrColumns.ToArray()) & " WHERE [OrderTemplateID] = @OrderTemplateID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 15
					' This method adds the key parameter itself, so callers must not pass their
					' own "@OrderTemplateID". A second parameter with that name makes the command
					' fail.
					scCommand.Parameters.Add("@OrderTemplateID", SqlDbType.Int).Value = intOrderTemplateID
					' AddRange adds the caller's SqlParameter objects themselves, so their types,
					' sizes and values are used as given. Unlike the fixed-column updates, no
					' SqlDbType is imposed here.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrderTemplates.Update: Error updating record in table ""OrderTemplates"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
